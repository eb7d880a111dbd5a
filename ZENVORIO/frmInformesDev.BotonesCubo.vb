' Handles the ribbon buttons that act on the pivot grid of the selected tab. They rotate rows and
' columns, collapse and expand groups, switch percentage and ranking fields between row and column
' direction, clear sorting, print, and save or load cube layouts as .pelravelCube files. Each
' handler first stores the selected tab page in the shared DevTab field and ignores the tab titled
' "Help". It then treats that page's first control as the PivotGridControl. The two ordering
' handlers also set the shared isCubeTotalRow flag, and opening a cube runs the percent
' formatting, percent bar and chart helpers on the tab selected after loading.
Imports System.IO
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports NorraNix

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Swaps row and column header fields and flips the data field orientation. It also toggles the
    ''' percentage display types of "%" fields so they keep following the same axis. Pressing it
    ''' twice restores the original layout.
    ''' </summary>
    Private Sub BtnCubeAlternar_Click(sender As Object, e As EventArgs) Handles BtnRotate.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then
                Dim listRows As List(Of PivotGridField)
                Dim listCols As List(Of PivotGridField)
                Dim listData As List(Of PivotGridField)

                ' All three lists are captured before any field moves. A column field moved to
                ' rows in the first loop is therefore not in listRows, and the second loop does
                ' not move it back.
                listCols = pvGrid.GetFieldsByArea(PivotArea.ColumnArea)
                listRows = pvGrid.GetFieldsByArea(PivotArea.RowArea)
                listData = pvGrid.GetFieldsByArea(PivotArea.DataArea)

                'Intercambiar filas por columnas en los campos de cabeceras
                For Each campo As PivotGridField In listCols
                    ' Each list holds fields of one area only, so just one branch matches per
                    ' loop. For example, a field from listCols goes from ColumnArea to RowArea.
                    If campo.Area = PivotArea.ColumnArea Then
                        campo.Area = PivotArea.RowArea
                    ElseIf campo.Area = PivotArea.RowArea Then
                        campo.Area = PivotArea.ColumnArea
                    End If
                Next

                For Each campo In listRows
                    If campo.Area = PivotArea.ColumnArea Then
                        campo.Area = PivotArea.RowArea
                    ElseIf campo.Area = PivotArea.RowArea Then
                        campo.Area = PivotArea.ColumnArea
                    End If
                Next

                'Intercambiar horizontal/vertical valores en el campo de datos
                If pvGrid.OptionsDataField.Area = PivotDataArea.ColumnArea Then
                    pvGrid.OptionsDataField.Area = PivotDataArea.RowArea
                ElseIf pvGrid.OptionsDataField.Area = PivotDataArea.RowArea Then
                    pvGrid.OptionsDataField.Area = PivotDataArea.ColumnArea
                End If

                'Y también rotaciamos el sentido de los % cuando el campo está en vertical
                For Each campo As PivotGridField In listData
                    If campo.Caption.Contains("%") Then
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal Then
                            campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRowGrandTotal
                        ElseIf campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRowGrandTotal Then
                            campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        ElseIf campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn Then
                            campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow
                        ElseIf campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow Then
                            campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collapses every group of the selected tab's grid; the Help tab is ignored.
    ''' </summary>
    Private Sub BtnCubeComprimir_Click(sender As Object, e As EventArgs) Handles BtnCollapse.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then pvGrid.CollapseAll()
        End If
    End Sub

    Private Sub BtnCubeExpandir_Click(sender As Object, e As EventArgs) Handles BtnExpand.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then pvGrid.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Sets isCubeTotalRow to True and makes percentage and ranking data fields column-based. This
    ''' is one-way, unlike rotation: a PercentOfRow field becomes PercentOfColumn, but a field
    ''' already PercentOfColumn stays, so pressing twice equals pressing once.
    ''' </summary>
    Private Sub BtnCubeOrdabajo_Click(sender As Object, e As EventArgs) Handles BtnOrdenarAbajo.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then
                isCubeTotalRow = True

                ' BeginUpdate and EndUpdate batch the display type changes, so the grid
                ' recalculates once after the loop instead of after each field.
                pvGrid.BeginUpdate()

                Dim listData As List(Of PivotGridField)
                listData = pvGrid.GetFieldsByArea(PivotArea.DataArea)

                For Each campo As PivotGridField In listData
                    ' Captions containing "% / total H." are excluded, so those fields keep
                    ' whatever percentage direction they already have.
                    If campo.Caption.Contains("%") And Not campo.Caption.Contains("% / total H.") And Not campo.Caption.Contains("% / total H. aa") Then
                        'Y también rotaciamos el sentido de los % cuando el campo está en vertical
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRowGrandTotal Then campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow Then campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                    End If

                    ' Fields with "Ranking" or "Rkg. aa." in the caption switch from row ranking
                    ' to column ranking, keeping their largest-to-smallest or smallest-to-largest
                    ' order.
                    If campo.Caption.Contains("Ranking") Or campo.Caption.Contains("Rkg. aa.") Then
                        'Y también rotaciamos el sentido de los % cuando el campo está en vertical
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.RankInRowLargestToSmallest Then campo.SummaryDisplayType = PivotSummaryDisplayType.RankInColumnLargestToSmallest
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.RankInRowSmallestToLargest Then campo.SummaryDisplayType = PivotSummaryDisplayType.RankInColumnSmallestToLargest
                    End If
                Next

                pvGrid.EndUpdate()
                pvGrid.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of BtnCubeOrdabajo_Click: it sets isCubeTotalRow to False and turns column-based
    ''' percentages and rankings into row-based ones, with the same caption exclusions. It is
    ''' Public, unlike the other handlers.
    ''' </summary>
    Public Sub BtnCubeOrdderecha_Click(sender As Object, e As EventArgs) Handles BtnOrdenDer.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then
                isCubeTotalRow = False

                pvGrid.BeginUpdate()

                Dim listData As List(Of PivotGridField)
                listData = pvGrid.GetFieldsByArea(PivotArea.DataArea)

                For Each campo As PivotGridField In listData
                    If campo.Caption.Contains("%") And Not campo.Caption.Contains("% / total H.") And Not campo.Caption.Contains("% / total H. aa") Then
                        'Y también rotaciamos el sentido de los % cuando el campo está en vertical
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal Then campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRowGrandTotal
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn Then campo.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow
                    End If

                    If campo.Caption.Contains("Ranking") Or campo.Caption.Contains("Rkg. aa.") Then
                        'Y también rotaciamos el sentido de los % cuando el campo está en vertical
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.RankInColumnLargestToSmallest Then campo.SummaryDisplayType = PivotSummaryDisplayType.RankInRowLargestToSmallest
                        If campo.SummaryDisplayType = PivotSummaryDisplayType.RankInColumnSmallestToLargest Then campo.SummaryDisplayType = PivotSummaryDisplayType.RankInRowSmallestToLargest
                    End If
                Next

                pvGrid.EndUpdate()
                pvGrid.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes sorting from every field placed in the column, row, data or filter area.
    ''' </summary>
    Private Sub BtnCubeSinOrden_Click(sender As Object, e As EventArgs) Handles BtnQuitarOrden.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then
                pvGrid.BeginUpdate()

                For i As Integer = 0 To pvGrid.Fields.Count - 1
                    If pvGrid.Fields(i).Area = PivotArea.ColumnArea Or pvGrid.Fields(i).Area = PivotArea.RowArea Or pvGrid.Fields(i).Area = PivotArea.DataArea Or pvGrid.Fields(i).Area = PivotArea.FilterArea Then
                        ' Clearing SortBySummaryInfo.Field, setting SortMode to None and resetting
                        ' SortOrder to Ascending leaves each field unsorted, with the next sort
                        ' starting from ascending.
                        pvGrid.Fields(i).SortBySummaryInfo.Field = Nothing
                        pvGrid.Fields(i).SortMode = PivotSortMode.None
                        pvGrid.Fields(i).SortOrder = PivotSortOrder.Ascending
                    End If
                Next

                pvGrid.EndUpdate()
                pvGrid.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the grid's print preview with its ribbon; printing and exporting are done from there.
    ''' </summary>
    Private Sub BtnCubeImprimir_Click(sender As Object, e As EventArgs) Handles BtnPrint.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            Dim pvGrid As PivotGridControl
            pvGrid = CType(DevTab.Controls(0), PivotGridControl)

            If Not pvGrid Is Nothing Then
                pvGrid.ShowRibbonPrintPreview()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the selected tab's pivot grid layout and data to a .pelravelCube file chosen by the
    ''' user.
    ''' </summary>
    Private Sub BtnCubeGuardar_Click(sender As Object, e As EventArgs) Handles BtnSave.ItemClick
        DevTab = XtraTab.SelectedTabPage

        If DevTab.Text <> "Help" Then
            ' The dialog opens in the last used report folder, shared with BtnCubeAbrir_Click.
            Using dlgSave As New SaveFileDialog() With {.DefaultExt = "pelravelCube",
                    .Filter = "Cube files (*.pelravelCube)|*.pelravelCube",
                    .InitialDirectory = UserInfo.rutaExportacionesInformes}
            Dim Resp As DialogResult
            Resp = dlgSave.ShowDialog

            If Resp = System.Windows.Forms.DialogResult.OK Then
                Dim fichSave As String
                fichSave = dlgSave.FileName
                ' The chosen folder is remembered in UserInfo and in the user settings under
                ' "DirInformes", so later save and open dialogs start there. This happens before
                ' the Try, so it stays even if saving fails.
                UserInfo.rutaExportacionesInformes = System.IO.Path.GetDirectoryName(dlgSave.FileName)
                SaveSetting("SIMMIX", "USUARIO", "DirInformes", UserInfo.rutaExportacionesInformes)

                Cursor.Current = Cursors.WaitCursor

                Try
                    ' The tab is read again inside the Try, so the grid saved is the one selected
                    ' once the dialog has closed.
                    DevTab = XtraTab.SelectedTabPage

                    If DevTab.Text <> "Help" Then
                        Dim pvGrid As PivotGridControl
                        pvGrid = CType(DevTab.Controls(0), PivotGridControl)

                        If Not pvGrid Is Nothing Then
                            ' An existing file is deleted first, so the saved cube fully replaces
                            ' it.
                            If File.Exists(fichSave) Then
                                File.Delete(fichSave)
                            End If

                            pvGrid.SavePivotGridToFile(fichSave, True)
                        End If
                    Else
                        ' Leaving here still disposes the dialog, because the exit is inside the
                        ' Using block.
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' On failure the exception text is shown and the wait cursor is restored;
                    ' nothing already written is rolled back.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
                    Cursor.Current = Cursors.Default
                End Try

                Cursor.Current = Cursors.Default
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Loads a .pelravelCube file into a tab, then reapplies percent formatting, the optional
    ''' percent bar and the chart for the tab selected afterwards.
    ''' </summary>
    Private Sub BtnCubeAbrir_Click(sender As Object, e As EventArgs) Handles BtnAbrir.ItemClick
        Dim openFileDialog1 As New OpenFileDialog

        Try
            openFileDialog1.DefaultExt = "pelravelCube"
            openFileDialog1.Filter = "Cube files (*.pelravelCube)|*.pelravelCube"
            openFileDialog1.InitialDirectory = UserInfo.rutaExportacionesInformes
            Dim resp As DialogResult = openFileDialog1.ShowDialog()
            If resp = System.Windows.Forms.DialogResult.OK Then
                UserInfo.rutaExportacionesInformes = System.IO.Path.GetDirectoryName(openFileDialog1.FileName)
                ' Stores the folder under the same "DirInformes" setting the save handler writes,
                ' so both dialogs share one starting folder.
                SaveSetting("Simmix", "USUARIO", "DirInformes", UserInfo.rutaExportacionesInformes)

                ' Loading comes first because the helpers that follow act on the loaded cube.
                AbrirCuboDev(openFileDialog1.FileName, "", True)

                FormatearPercentsInCube()
                ' The percent bar is toggled only when siAbrirCuboConPercentBar returns True.
                If siAbrirCuboConPercentBar() = True Then MostrarOcultarPercentBar()

                Dim pvGridResume As PivotGridControl = Nothing
                DevTab = XtraTab.SelectedTabPage

                ' If the Help tab ends up selected, the handler exits without touching the chart.
                ' The Finally block still restores the cursor and disposes the dialog.
                If DevTab.Text <> "Help" Then
                    pvGridResume = CType(DevTab.Controls(0), PivotGridControl)
                Else
                    Exit Sub
                End If

                Cursor.Current = Cursors.WaitCursor

                If Not pvGridResume Is Nothing Then
                    ' The chart is rebuilt only when ChkGraphics is checked. Its series are
                    ' cleared, it is bound to the loaded grid, OpcionesGrafico sets it up, and the
                    ' chart combo handler is called with Nothing arguments to redraw as if a chart
                    ' type had just been chosen.
                    If ChkGraphics.Checked = True Then
                        GrpChart.Visible = True

                        If ChkGraphics.Checked = True Then
                            ChartDev.Series.Clear()
                            ChartDev.DataSource = pvGridResume
                            OpcionesGrafico(pvGridResume)

                            CmbChart_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    End If
                End If

                Cursor.Current = Cursors.Default
            Else
                openFileDialog1.Dispose()
            End If
        Catch ex As Exception
            ' Any exception, including one raised while loading, is shown as a plain message box.
            ' The Finally block then resets the cursor and disposes the dialog on every path.
            MsgBox(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
            openFileDialog1.Dispose()
        End Try
    End Sub

End Class
