' Exports a pivot grid's cells as plain values into a new Excel workbook, and opens a saved pivot
' data file in a new tab that holds its own PivotGridControl. The export first switches off
' totals, merged values and print headers. It then copies the cells into a DataTable, header rows
' first and then one row per pivot row, and sends that table to a worksheet in blocks of 25000
' rows. Finally puts back the grid options and the thread culture. The open path takes the file
' from its argument or from the FicheroCubo registry setting, binds it through a
' PivotFileDataSource, and attaches each custom pivot handler only when the matching existFields
' check finds a qualifying data-area caption.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports System.Globalization
Imports System.Threading
Imports DevExpress.XtraLayout
Imports DevExpress.XtraCharts
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.SpreadsheetSource
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.Export
Imports PELRAVEL_Base.misc
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Controls

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    'Exportar informe sin formato
    'exportar el PivotGridControl... (Exportar informe sin formato)

    Public Sub ExportSinFormato4(ByVal grid As PivotGridControl, ByVal formato As String)
        ' The caller's culture is kept here and restored in Finally; en-US applies meanwhile to
        ' any culture-dependent conversion done during the export.
        Dim currentCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        ' row follows the pivot row being read so the message in Catch can say where the export
        ' stopped.
        Dim row, col As Long
        Row = 0
        Col = 0
        ' Each print and view option changed below is saved first so Finally can put the grid back
        ' as the user had it, even after an error or the early Return.
        Dim MergeColumnFieldValues As Boolean = grid.OptionsPrint.MergeColumnFieldValues
        Dim MergeRowFieldValues As Boolean = grid.OptionsPrint.MergeRowFieldValues

        Dim PrintFilterHeaders As DefaultBoolean = grid.OptionsPrint.PrintFilterHeaders
        Dim PrintDataHeaders As DefaultBoolean = grid.OptionsPrint.PrintDataHeaders
        Dim PrintColumnHeaders As DefaultBoolean = grid.OptionsPrint.PrintColumnHeaders


        Dim ShowColumnGrandTotalHeader As Boolean = grid.OptionsView.ShowColumnGrandTotalHeader
        Dim ShowColumnGrandTotals As Boolean = grid.OptionsView.ShowColumnGrandTotals
        Dim ShowColumnTotals As Boolean = grid.OptionsView.ShowColumnTotals
        Dim ShowCustomTotalsForSingleValues As Boolean = grid.OptionsView.ShowCustomTotalsForSingleValues
        Dim ShowGrandTotalsForSingleValues As Boolean = grid.OptionsView.ShowGrandTotalsForSingleValues
        Dim ShowRowGrandTotalHeader As Boolean = grid.OptionsView.ShowRowGrandTotalHeader
        Dim ShowRowGrandTotals As Boolean = grid.OptionsView.ShowRowGrandTotals
        Dim ShowRowTotals As Boolean = grid.OptionsView.ShowRowTotals
        Dim ShowTotalsForSingleValues As Boolean = grid.OptionsView.ShowTotalsForSingleValues

        Try
            ' With merging and every kind of total switched off, grid.Cells holds only leaf data
            ' cells, so each pivot row maps to one DataTable row.
            grid.OptionsPrint.MergeColumnFieldValues = False
            grid.OptionsPrint.MergeRowFieldValues = False

            grid.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
            grid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False


            grid.OptionsView.ShowColumnGrandTotalHeader = False
            grid.OptionsView.ShowColumnGrandTotals = False
            grid.OptionsView.ShowColumnTotals = False
            grid.OptionsView.ShowCustomTotalsForSingleValues = False
            grid.OptionsView.ShowGrandTotalsForSingleValues = False
            grid.OptionsView.ShowRowGrandTotalHeader = False
            grid.OptionsView.ShowRowGrandTotals = False
            grid.OptionsView.ShowRowTotals = False
            grid.OptionsView.ShowTotalsForSingleValues = False

            Using mDT = New DataTable

                ' With no rows nothing is exported, and the Return still runs Finally, which
                ' restores the options and closes the progress dialog.
                If grid.Cells.RowCount = 0 Then
                    Return
                End If
                Dim i As Integer = 0
                ' ColumnNames is a flag: -1 until the first data column has created the header
                ' rows, 0 afterwards.
                Dim ColumnNames As Integer = -1

                ' The step count is about one per thousand rows and at least 1. The division is
                ' floating and is rounded into a Long, so 1500 rows give 2 and 800 rows give 1.
                Dim IntStep As Long
                IntStep = grid.Cells.RowCount / 1000
                If IntStep < 1 Then IntStep = 1
                MostrarProgressBar("Simmix", "Exportación sin formato...", IntStep, Me, 0, False)

                ' Each row-area field gets one leading column, named c0, c1 and so on. Columns
                ' added by name only are String columns, so every exported value is stored as
                ' text.
                Dim ArfieldsRows As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.RowArea)
                For Each p In ArfieldsRows
                    mDT.Columns.Add("c" & i)
                    i += 1
                Next
                ' Each data cell column adds one column after the row-field ones. Its header text
                ' is split on separatorString into one part per header level, and part q goes to
                ' header row q.
                For j As Integer = 0 To grid.Cells.ColumnCount - 1
                    mDT.Columns.Add("c" & i)
                    Dim pp As String() = Split(GetColumnFieldValueText(grid, grid.Cells.GetCellInfo(j, 0), j), separatorString)

                    ' The first data column sets how many header rows exist by adding one row per
                    ' part. Later columns write into those rows by index, so they must split into
                    ' no more parts than the first.
                    If ColumnNames = -1 Then
                        For q As Integer = 0 To UBound(pp)
                            Dim nr As System.Data.DataRow = mDT.NewRow

                            nr(i) = pp(q).ToString
                            mDT.Rows.Add(nr)
                        Next
                        ColumnNames = 0
                    Else

                        For q As Integer = 0 To UBound(pp)
                            mDT.Rows(q)(i) = pp(q).ToString
                        Next

                    End If
                    i += 1
                Next

                ' Row-field captions go into the last header row over the leading columns. With
                ' two row fields and three header levels they land in row 2, columns c0 and c1.
                i = 0
                For Each p In ArfieldsRows
                    mDT.Rows(mDT.Rows.Count - 1)(i) = p.ToString
                    i += 1
                Next
                For r As Integer = 0 To grid.Cells.RowCount - 1
                    row = r
                    ' Progress is stepped on rows 0, 1000, 2000 and so on, matching the step count
                    ' above, and reports cells read so far out of rows times columns.
                    If r Mod 1000 = 0 Then
                        PerformStep("Recuperando celda: " & (r * grid.Cells.ColumnCount).ToString("#,0") & " de " & (grid.Cells.RowCount * grid.Cells.ColumnCount).ToString("#,0") & " celdas.")
                    End If
                    Dim NwRw As System.Data.DataRow = mDT.NewRow
                    ' Row-field values are read once from the cell in column 0. Each value's
                    ' column is its field's AreaIndex, which lines up with the leading columns
                    ' when the indexes run 0, 1, 2 in list order.
                    Dim cellInfo As PivotCellEventArgs = grid.Cells.GetCellInfo(0, r)
                    For Each f In ArfieldsRows
                        NwRw(f.AreaIndex) = cellInfo.GetFieldValue(f)
                    Next

                    For c As Integer = 0 To grid.Cells.ColumnCount - 1
                        ' A cell whose display text has a percent sign exports its raw value times
                        ' 100, so a cell shown as 12.5% with value 0.125 becomes 12.5. All other
                        ' cells export their text as shown.
                        If grid.Cells.GetCellInfo(c, r).DisplayText.Contains("%") Then
                            NwRw(c + ArfieldsRows.Count) = grid.Cells.GetCellInfo(c, r).Value * 100
                        Else
                            NwRw(c + ArfieldsRows.Count) = grid.Cells.GetCellInfo(c, r).DisplayText
                        End If

                    Next
                    mDT.Rows.Add(NwRw)
                Next
                frmProgressDialog.lblProgress.Text = "Abriendo excel..."
                ' Excel is started through late-bound COM with a new workbook, and its first
                ' worksheet gets the data. With UserControl set to True, Excel stays open for the
                ' user after the references here are dropped.
                Dim _excel = CreateObject("Excel.Application", "")
                Dim ws = _excel.Workbooks.Add().Worksheets(1)
                _excel.Visible = True
                _excel.UserControl = True
                frmProgressDialog.lblProgress.Text = "Traspasando valores a excel..."
                ' Each block of rows is sent as one 2-D array assigned to a Range. IntFactor
                ' counts full blocks and the loop runs IntFactor+1 times, with the last pass
                ' holding the remainder. For 30000 rows, IntFactor is 1, pass 0 copies rows 0 to
                ' 24999 and pass 1 copies the other 5000.
                Dim Factor As Double = (mDT.Rows.Count + 1) / 25000
                Dim IntFactor As Integer = mDT.Rows.Count \ 25000
                For j As Integer = 0 To IntFactor
                    PerformStep("Traspasando valores a excel: " & (j + 1).ToString("#,0") & " de " & (IntFactor + 1).ToString("#,0") & " pasos.")
                    If j = IntFactor Then
                        ' The last block's bound, (Factor - IntFactor) * 25000, equals the
                        ' remaining rows plus one; for 30000 rows it is 30001 - 25000 = 5001. The
                        ' copy stops two below that bound, so exactly the 5000 remaining rows are
                        ' taken.
                        Dim lx((Factor - IntFactor) * 25000, mDT.Columns.Count) As Object
                        If j = 0 Then
                            For r As Integer = j * 25000 To ((Factor - IntFactor) * 25000) - 2
                                For c As Integer = 0 To mDT.Columns.Count - 1
                                    lx(r, c) = mDT.Rows(r)(c)
                                Next
                            Next
                            ' Excel rows start at 1, so block j begins at row j*25000+1. Resize
                            ' uses the array's upper bounds: the height is one more than the
                            ' copied rows, so an empty row is written, and the width is the column
                            ' count, so the spare array column is left out.
                            ws.Cells(j * 25000 + 1, 1).Resize(UBound(lx), UBound(lx, 2)) = lx
                        Else
                            ' For a last block after full ones, r runs over absolute DataTable
                            ' rows, and r - j*25000 is the position inside the array.
                            For r As Integer = j * 25000 To ((Factor - IntFactor) * 25000) - 2 + (j * 25000)
                                For c As Integer = 0 To mDT.Columns.Count - 1
                                    lx(r - (j * 25000), c) = mDT.Rows(r)(c)
                                Next
                            Next
                            ws.Cells(j * 25000 + 1, 1).Resize(UBound(lx), UBound(lx, 2)) = lx
                        End If
                    Else
                        ' Full blocks hold 25000 rows. The first one is redimensioned to bound
                        ' 25001, so its range reaches row 25001, and the next block starts on that
                        ' row and overwrites its empty cells.
                        Dim lx(25000, mDT.Columns.Count) As Object
                        If j = 0 Then
                            ReDim lx(25001, mDT.Columns.Count)
                            For r As Integer = j * 25000 To ((j * 25000) + 24999)
                                For c As Integer = 0 To mDT.Columns.Count - 1
                                    lx(r, c) = mDT.Rows(r)(c)
                                Next
                            Next
                            ws.Cells(j * 25000 + 1, 1).Resize(UBound(lx), UBound(lx, 2)) = lx
                        Else
                            For r As Integer = j * 25000 To ((j * 25000) + 24999)
                                For c As Integer = 0 To mDT.Columns.Count - 1
                                    lx(r - (j * 25000), c) = mDT.Rows(r)(c)
                                Next
                            Next
                            ws.Cells(j * 25000 + 1, 1).Resize(UBound(lx), UBound(lx, 2)) = lx
                        End If
                    End If
                Next
                ws = Nothing
                _excel = Nothing
            End Using
            ClearMemory()
        Catch ex As Exception
            ' The message reports the last pivot row reached; the grid is still restored because
            ' Finally follows.
            XtraMessageBox.Show("Error exportando Informe sin formato: " & vbNewLine & "en fila: " & row & " y columna: " & col & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
        Finally

            ' Finally runs after success, the early Return or an error, so in each case the
            ' culture and grid options come back and the progress dialog closes.
            Thread.CurrentThread.CurrentCulture = currentCulture
            grid.OptionsPrint.MergeColumnFieldValues = MergeColumnFieldValues
            grid.OptionsPrint.MergeRowFieldValues = MergeRowFieldValues

            grid.OptionsPrint.PrintFilterHeaders = PrintFilterHeaders
            grid.OptionsPrint.PrintDataHeaders = PrintDataHeaders
            grid.OptionsPrint.PrintColumnHeaders = PrintColumnHeaders
            grid.OptionsView.ShowColumnGrandTotalHeader = ShowColumnGrandTotalHeader
            grid.OptionsView.ShowColumnGrandTotals = ShowColumnGrandTotals
            grid.OptionsView.ShowColumnTotals = ShowColumnTotals
            grid.OptionsView.ShowCustomTotalsForSingleValues = ShowCustomTotalsForSingleValues
            grid.OptionsView.ShowGrandTotalsForSingleValues = ShowGrandTotalsForSingleValues
            grid.OptionsView.ShowRowGrandTotalHeader = ShowRowGrandTotalHeader
            grid.OptionsView.ShowRowGrandTotals = ShowRowGrandTotals
            grid.OptionsView.ShowRowTotals = ShowRowTotals
            grid.OptionsView.ShowTotalsForSingleValues = ShowTotalsForSingleValues

            frmProgressDialog.Close()
        End Try
    End Sub


    ''' <summary>
    ''' When Name is empty, a path stored in FicheroCubo replaces MyFile and the caption is the file
    ''' name; otherwise MyFile opens as given with Name as caption. borrarReg decides whether
    ''' FicheroCubo is cleared after a successful open.
    ''' </summary>
    Sub AbrirCuboDev(ByVal MyFile As String, Optional ByVal Name As String = "", Optional ByVal borrarReg As Boolean = True)

        Cursor.Current = Cursors.WaitCursor
        Dim gridprueba As PivotGridControl
        Try
            Dim pd As New PivotFileDataSource()
            Dim Text As String = ""
            If Name = "" Then
                Dim Valores As String = ""
                Valores = GetSetting("Simmix", "Entorno", "FicheroCubo", "")
                If Valores <> "" Then
                    MyFile = Valores
                End If
                If MyFile <> "" Then
                    pd = New PivotFileDataSource(MyFile)
                    ' The caption is the part after the last backslash, so a path ending in
                    ' \Enero.cub gives Enero.cub. A path with no backslash is used whole, since
                    ' LastIndexOfAny then returns -1.
                    Text = MyFile.Substring(MyFile.LastIndexOfAny("\") + 1, MyFile.Length - MyFile.LastIndexOfAny("\") - 1)
                Else
                    ' With neither a stored path nor an argument there is nothing to open, so the
                    ' buttons are disabled and both settings are reset before leaving.
                    HabilitarBotones(False)
                    SaveSetting("Simmix", "Entorno", "UltimoError", "NO")
                    SaveSetting("Simmix", "Entorno", "FicheroCubo", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Else
                pd = New PivotFileDataSource(MyFile)
                Text = Name
            End If

            ' Create a PivotGridControl and set its data source.
            Dim gridControl = New PivotGridControl()
            gridprueba = gridControl
            gridControl.Dock = DockStyle.Fill
            gridControl.DataSource = pd
            ' Double-click is always handled. Each of the other handlers is attached only when its
            ' existFields check finds a data-area caption that calls for it.
            AddHandler gridControl.CellDoubleClick, AddressOf Pgrid_CellDoubleClick

            If existFieldsForCustomEditValue(gridControl) = True Then
                AddHandler gridControl.CustomEditValue, AddressOf PGrid_CustomEditValue
            End If

            If existFieldsForCustomSummaryEvent(gridControl) = True Then
                AddHandler gridControl.CustomSummary, AddressOf Pgrid_CustomSummaryEvent
            End If
            'in order to remove Grand Totals for a numeric field value...
            If existFieldsForCustomCellDisplayText(gridControl) = True Then
                AddHandler gridControl.CustomCellDisplayText, AddressOf PGrid_CustomCellDisplayText
            End If

            If existFieldsForCustomDrawCell(gridControl) = True Then
                AddHandler gridControl.CustomDrawCell, AddressOf Pgrid_CustomDrawCell
            End If

            If existFieldsForFieldAreaChanged(gridControl) = True Then
                AddHandler gridControl.FieldVisibleChanged, AddressOf Pgrid_FieldVisibleChanged
            End If

            If existFieldsForCellValue(gridControl) = True Then
                AddHandler gridControl.CustomCellValue, AddressOf PGrid_CustomCellValue
            End If


            ' Filter popups list only values still available under the current filters, and both
            ' header areas are best-fitted to their field values.
            gridControl.OptionsFilterPopup.ShowOnlyAvailableItems = True
            gridControl.OptionsBehavior.BestFitMode = PivotGridBestFitMode.FieldValue
            gridControl.BestFitColumnArea()
            gridControl.BestFitRowArea()
            gridControl.Refresh()
            gridControl.OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always

            ' IdPest counts opened tabs. DevTab is left pointing at the newest tab, whose Tag
            ' holds the file path.
            IdPest = IdPest + 1
            DevTab = New XtraTabPage()

            DevTab.Tag = MyFile
            With DevTab
                .Name = Text
                .Text = Text
                .Controls.Add(gridControl)
                .Tag = MyFile
            End With

            XtraTab.TabPages.Add(DevTab)
            Try
                ' The chart is bound only for the first tab and only when charts are enabled. A
                ' chart error is shown here without stopping the tab from opening.
                If XtraTab.TabPages.Count = 1 AndAlso ChkGraphics.Checked = True Then
                    GrpChart.Visible = True
                    If ChkGraphics.Checked = True Then
                        ChartDev.Series.Clear()
                        ChartDev.DataSource = gridControl
                        OpcionesGrafico(gridControl)
                        CmbChart_SelectedIndexChanged(Nothing, Nothing)
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Simmix")
            End Try

            ' On success UltimoError becomes NO, and FicheroCubo is cleared unless borrarReg is
            ' False, so the next call with an empty Name reuses the stored path only when the
            ' caller kept it.
            SplitContainerControl1.SplitterPosition = Me.Height - SplitContainerControl1.Top
            Cursor.Current = Cursors.Default
            HabilitarBotones(True)
            SaveSetting("Simmix", "Entorno", "UltimoError", "NO")
            If borrarReg Then
                SaveSetting("Simmix", "Entorno", "FicheroCubo", "")
            End If
        Catch ex As Exception
            ' On any failure FicheroCubo is cleared, so the next call with an empty Name does not
            ' read the failing path from the setting again.
            SaveSetting("Simmix", "Entorno", "UltimoError", "SI")
            SaveSetting("Simmix", "Entorno", "FicheroCubo", "")
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Simmix")
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any data-area caption contains a percent sign. Each existFields check
    ''' tests Pgrid first; when Pgrid is Nothing the function ends with no Return and yields False,
    ''' the Boolean default, so that handler is not attached.
    ''' </summary>
    Private Function existFieldsForCustomEditValue(ByRef grid As PivotGridControl) As Boolean
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString.Contains("%") Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' These are substring matches, so any caption that contains Cl.IDAE, % / Merc or Poblaci
    ''' qualifies.
    ''' </summary>
    Private Function existFieldsForCustomSummaryEvent(ByRef grid As PivotGridControl) As Boolean
        'custom Summary for ID
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString.Contains("Cl.IDAE") Or dataArea(i).ToString.Contains("% / Merc") Or dataArea(i).ToString.Contains("Poblaci") Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Dif. Cuotas, GOP and Gr must be the whole caption, while the others match as endings, so a
    ''' caption such as Ind.Precio passes both its own test and the Precio test.
    ''' </summary>
    Private Function existFieldsForCustomCellDisplayText(ByRef grid As PivotGridControl) As Boolean
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString = "Dif. Cuotas" Or dataArea(i).ToString.EndsWith("(Norm)") Or dataArea(i).ToString.EndsWith("Indice") Or dataArea(i).ToString.EndsWith("Ind.Precio") Or dataArea(i).ToString = "GOP" _
                    Or dataArea(i).ToString = "Gr" Or dataArea(i).ToString.EndsWith("% ^ aa.") Or dataArea(i).ToString.EndsWith("Precio") Or dataArea(i).ToString.EndsWith("Valor €") Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Matches exact captions only, and these are a subset of the names that also enable
    ''' CustomCellDisplayText.
    ''' </summary>
    Private Function existFieldsForCustomDrawCell(ByRef grid As PivotGridControl) As Boolean
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString = "Dif. Cuotas" Or dataArea(i).ToString = "GOP" Or dataArea(i).ToString = "Gr" Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Any of these three exact captions enables the FieldVisibleChanged handler in AbrirCuboDev.
    ''' </summary>
    Private Function existFieldsForFieldAreaChanged(ByRef grid As PivotGridControl) As Boolean
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString = "Precio" Or dataArea(i).ToString = "Ind.Precio" Or dataArea(i).ToString = "Dif. Cuotas" Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only a data field whose whole caption is Rank enables CustomCellValue.
    ''' </summary>
    Private Function existFieldsForCellValue(ByRef grid As PivotGridControl) As Boolean
        If Pgrid IsNot Nothing Then
            Dim dataArea As List(Of PivotGridField) = grid.GetFieldsByArea(PivotArea.DataArea)
            For i = 0 To dataArea.Count - 1
                If dataArea(i).ToString = "Rank" Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

End Class
