Imports DevExpress.XtraBars.Navigation
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports AdministracionOnLine

''' <summary>
''' User control that hosts one pivot grid in PanelGrid and drives it from the tile navigation bar.
''' Each creation method fetches a DataTable and adds the grid built by the shared pivotGrid_Manager
''' as the panel's first control. Each toolbar handler then reads that control back through
''' PanelGrid.Controls(0). A creation method must therefore run before the buttons do anything. On
''' an empty panel, Controls(0) throws and the handler's catch shows its error message instead.
''' </summary>
Public Class PivotGrid_UserControl

#Region "VARIABLES"
    ''' <summary>
    ''' Shared manager singleton that builds the configured PivotGridControl for each report type;
    ''' this control only adds the result to its panel.
    ''' </summary>
    Private m_pivot As pivotGrid_Manager = pivotGrid_Manager.Instance
    ''' <summary>
    ''' Shared HTTP client singleton used by the market-share methods to fetch DataTables from the
    ''' server endpoints.
    ''' </summary>
    Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance
#End Region

#Region "EVENTOS CONTROLES"
    ''' <summary>
    ''' Saves the current pivot layout and data to a file chosen by the user, and remembers the
    ''' chosen folder for the next time.
    ''' </summary>
    Private Sub btnSave_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnGuardar.ElementClick
        Try
            ' Closes any open drop-down of the tile bar so it does not stay over the save dialog.
            TileNavGrid.HideDropDownWindow()
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Dim fDialog As New SaveFileDialog()
                fDialog.DefaultExt = "pelravelCube"
                fDialog.Filter = "Cube files (*.pelravelCube)|*.pelravelCube"
                ' The dialog opens in the last folder used for report exports, which the lines
                ' below update and persist.
                fDialog.InitialDirectory = ConstantesAplicacion.rutaExportacionesInformes
                Dim DialogResult As DialogResult = fDialog.ShowDialog()
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim FilePath As String = fDialog.FileName()
                    ' Stores the folder of the chosen file, e.g. C:\Informes\a.pelravelCube gives
                    ' C:\Informes, both in memory and through SaveSetting in the application's
                    ' user settings, so later dialogs start there.
                    ConstantesAplicacion.rutaExportacionesInformes = IO.Path.GetDirectoryName(fDialog.FileName())
                    SaveSetting("SIMMIX_COBERTURAS", "USUARIO", "DirInformes", ConstantesAplicacion.rutaExportacionesInformes)
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    If Pivot IsNot Nothing Then
                        ' Any existing file at the path is deleted first, so the grid writes a
                        ' fresh file rather than depending on how the save call treats an existing
                        ' one.
                        If IO.File.Exists(FilePath) Then
                            IO.File.Delete(FilePath)
                        End If
                        ' The True argument asks the pivot grid to save its data together with the
                        ' layout, so the file can be reopened without the source query.
                        Pivot.SavePivotGridToFile(FilePath, True)
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error guardando el informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Collapses every expanded row and column group in the hosted grid; it does nothing when the
    ''' panel's first control is not a pivot grid.
    ''' </summary>
    Private Sub btnContraer_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnContraer.ElementClick
        Try
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.CollapseAll()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al contraer el informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Expands every row and column group in the hosted grid; it is the counterpart of the collapse
    ''' button.
    ''' </summary>
    Private Sub btnExpandir_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnExpandir.ElementClick
        Try
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.ExpandAll()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al expandir el informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps rows and columns: row fields become column fields and column fields become row fields.
    ''' The data header area moves to the other side. Percentage display types on data fields are
    ''' mirrored so they still refer to the same totals.
    ''' </summary>
    Private Sub btnRotate_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnRotar.ElementClick
        Try
            TileNavGrid.HideDropDownWindow()
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                ' The field lists are captured before any area changes. A column field moved to
                ' the row area in the first loop is therefore not in ListaRow, and is not swapped
                ' back by the second loop.
                Dim ListaCol As List(Of PivotGridField) = Pivot.GetFieldsByArea(PivotArea.ColumnArea)
                Dim ListaRow As List(Of PivotGridField) = Pivot.GetFieldsByArea(PivotArea.RowArea)
                Dim ListaData As List(Of PivotGridField) = Pivot.GetFieldsByArea(PivotArea.DataArea)
                ' Every field in ListaCol is in the column area when captured, so in practice this
                ' loop sends each one to the row area; the row-area branch only runs if a field
                ' has changed area in the meantime.
                For Each campoCol As PivotGridField In ListaCol
                    If campoCol.Area = PivotArea.ColumnArea Then
                        campoCol.Area = PivotArea.RowArea
                    Else
                        If campoCol.Area = PivotArea.RowArea Then
                            campoCol.Area = PivotArea.ColumnArea
                        End If
                    End If
                Next
                For Each campoRow As PivotGridField In ListaRow
                    If campoRow.Area = PivotArea.ColumnArea Then
                        campoRow.Area = PivotArea.RowArea
                    Else
                        If campoRow.Area = PivotArea.RowArea Then
                            campoRow.Area = PivotArea.ColumnArea
                        End If
                    End If
                Next
                ' Moves the data field headers to the other axis only when they are in the column
                ' or row area; any other setting is left as it is.
                If Pivot.OptionsDataField.Area = PivotDataArea.ColumnArea Then
                    Pivot.OptionsDataField.Area = PivotDataArea.RowArea
                Else
                    If Pivot.OptionsDataField.Area = PivotDataArea.RowArea Then
                        Pivot.OptionsDataField.Area = PivotDataArea.ColumnArea
                    End If
                End If
                ' Only data fields whose caption contains "%" are mirrored. For example, a field
                ' showing PercentOfColumnGrandTotal becomes PercentOfRowGrandTotal, so the
                ' percentages keep following the axis that was transposed. Other display types are
                ' left unchanged.
                For Each Camp As DevExpress.XtraPivotGrid.PivotGridField In ListaData
                    If Camp.Caption.Contains("%") Then
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRowGrandTotal
                        ElseIf Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRowGrandTotal Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        ElseIf Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                        ElseIf Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al rotar el informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Switches percentage and ranking data fields from row-based calculations to column-based
    ''' ones, so totals and ranks are computed down each column; btnOrdenarDer does the reverse.
    ''' </summary>
    Private Sub btnOrdernarAbajo_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnOrdenAbajo.ElementClick
        Try
            TileNavGrid.HideDropDownWindow()
            Dim pivotDesplazamiento As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If pivotDesplazamiento IsNot Nothing Then
                ' BeginUpdate and EndUpdate wrap the loop so that all display-type changes cause a
                ' single recalculation instead of one per field.
                pivotDesplazamiento.BeginUpdate()
                Dim ListaData As List(Of PivotGridField) = pivotDesplazamiento.GetFieldsByArea(PivotArea.DataArea)
                For Each Camp As DevExpress.XtraPivotGrid.PivotGridField In ListaData
                    ' Applies to percentage captions except those containing "% / total H.", which
                    ' also covers "% / total H. aa"; those fields keep their current display type.
                    If (Camp.Caption.Contains("%") And (Not Camp.Caption.Contains("% / total H.")) And (Not Camp.Caption.Contains("% / total H. aa"))) Then
                        ' The checks run one after the other rather than as ElseIf. A field
                        ' converted by the first check is now column-based and cannot match the
                        ' second, so each field changes at most once.
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRowGrandTotal Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        End If
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                        End If
                    End If

                    ' Ranking fields are recognised by the caption texts "Ranking" or "Rkg. aa.";
                    ' only the row-based rank types are switched to their column-based
                    ' equivalents, and the sort direction is kept.
                    If Camp.Caption.Contains("Ranking") Or Camp.Caption.Contains("Rkg. aa.") Then
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInRowLargestToSmallest Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnLargestToSmallest
                        End If
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInRowSmallestToLargest Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnSmallestToLargest
                        End If
                    End If
                Next
                pivotDesplazamiento.EndUpdate()
                pivotDesplazamiento.Refresh()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al cambiar de posición los totales del informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the grid built by the manager for distance-displacement data to the panel and returns
    ''' this control; it returns Nothing without adding anything when no table is given.
    ''' </summary>
    Friend Function crearPivotGridDistanciaDesplazamiento(ByVal dataTable As DataTable) As Control
        Try
            If dataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridDistanciaDesplazamiento(dataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace, so callers see the manager's
            ' error unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the distance-displacement method, for the registration comparison grid: the
    ''' table must be non-null, and the control returns itself so the caller can place it.
    ''' </summary>
    Friend Function crearPivotGridComparativaMatriculaciones(ByVal dataTable As DataTable) As Control
        Try
            If dataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridComparativaMatriculaciones(dataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Mirror of btnOrdernarAbajo: switches percentage and ranking data fields from column-based to
    ''' row-based calculations, so they are computed across each row.
    ''' </summary>
    Private Sub btnOrdenarDer_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnOrdenDerecha.ElementClick
        Try
            TileNavGrid.HideDropDownWindow()
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(Me.PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.BeginUpdate()
                Dim ListaData As List(Of PivotGridField) = Pivot.GetFieldsByArea(PivotArea.DataArea)
                For Each Camp As DevExpress.XtraPivotGrid.PivotGridField In ListaData
                    ' Uses the same caption rules as the downward version, so the two buttons act
                    ' on exactly the same set of fields and can toggle back and forth.
                    If (Camp.Caption.Contains("%") And (Not Camp.Caption.Contains("% / total H.")) And (Not Camp.Caption.Contains("% / total H. aa"))) Then
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRowGrandTotal
                        End If
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                        End If
                    End If

                    If Camp.Caption.Contains("Ranking") Or Camp.Caption.Contains("Rkg. aa.") Then
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnLargestToSmallest Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInRowLargestToSmallest
                        End If
                        If Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnSmallestToLargest Then
                            Camp.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInRowSmallestToLargest
                        End If
                    End If
                Next
                Pivot.EndUpdate()
                Pivot.Refresh()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al cambiar de posición los totales del informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes user-defined sorting from every field placed in the column, row, data or filter
    ''' area, returning values to ascending order with no summary-based sort; fields in any other
    ''' area are left untouched.
    ''' </summary>
    Private Sub btnQuitarOrden_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnQuitarOrden.ElementClick
        Try
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(Me.PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.BeginUpdate()
                For I As Integer = 0 To Pivot.Fields.Count - 1 Step 1
                    If Pivot.Fields(I).Area = PivotArea.ColumnArea Or Pivot.Fields(I).Area = PivotArea.RowArea _
                        Or Pivot.Fields(I).Area = PivotArea.DataArea Or Pivot.Fields(I).Area = PivotArea.FilterArea Then

                        ' Clearing SortBySummaryInfo.Field stops the field from being ordered by
                        ' another field's totals; SortMode None and Ascending then reset the plain
                        ' value order.
                        Pivot.Fields(I).SortBySummaryInfo.Field = Nothing
                        Pivot.Fields(I).SortMode = PivotSortMode.None
                        Pivot.Fields(I).SortOrder = PivotSortOrder.Ascending
                    End If
                Next
                Pivot.EndUpdate()
                Pivot.Refresh()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al quitar el orden del informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter value selections of every field, whatever its area, so the grid shows all
    ''' data again; the grid is not refreshed explicitly here, only EndUpdate is called.
    ''' </summary>
    Private Sub btnFilters_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnFilters.ElementClick
        Try
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.BeginUpdate()
                For I As Integer = 0 To Pivot.Fields.Count - 1 Step 1
                    Pivot.Fields(I).FilterValues.Clear()
                Next
                Pivot.EndUpdate()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error quitando los filtros del informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the DevExpress ribbon print preview for the hosted grid; the wait cursor is shown
    ''' while the preview is prepared and restored in Finally even if it fails.
    ''' </summary>
    Private Sub btnPrint_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnImprimir.ElementClick
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            TileNavGrid.HideDropDownWindow()
            Dim Pivot As DevExpress.XtraPivotGrid.PivotGridControl = TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            If Pivot IsNot Nothing Then
                Pivot.ShowRibbonPrintPreview()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al imprimir el informe", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shared click handler attached in Load to every Top N tile item. It reads the count from the
    ''' clicked item's Tag and limits the "Marca" field to that many values, with the rest grouped
    ''' as others. It also shows the chosen count on the Top N button.
    ''' </summary>
    Private Sub aplicarTopN(sender As Object, e As NavElementEventArgs)
        Try
            Dim topN As Integer = 0
            topN = CInt(TryCast(sender, TileNavItem).Tag)
            ' Requires the hosted grid to have a field named "Marca"; if no grid or no such field
            ' exists, the exception is caught and reported.
            Dim campoMarcas As PivotGridField = Me.getPivotGrid().Fields.Item("Marca")
            campoMarcas.TopValueCount = topN
            campoMarcas.TopValueShowOthers = True

            ' A count of 0 clears the button caption; any other count is shown as the caption,
            ' e.g. choosing 5 displays 5 on the button.
            If topN = 0 Then
                Me.btnTopN.Caption = ""
            Else
                Me.btnTopN.Caption = topN
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error aplicando top N", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The drop-down is closed in Finally, so the list of counts disappears whether or not
            ' the limit could be applied.
            Windows.Forms.Cursor.Current = Cursors.Default
            TileNavGrid.HideDropDownWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the tile bar skin and fills the Top N drop-down with sixteen items, each wired to
    ''' aplicarTopN.
    ''' </summary>
    Private Sub PivotGrid_UserControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TileNavGrid.LookAndFeel.UseDefaultLookAndFeel = False
        TileNavGrid.LookAndFeel.SetSkinStyle("Office 2013")

        For index As Integer = 16 To 1 Step -1
            Dim oElement As New TileItemElement
            Dim nuevoTopN As New TileNavItem
            If index = 16 Then
                oElement.Text = "Todos"
                oElement.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
                nuevoTopN.Caption = "Todos"
                nuevoTopN.Name = "topN 0"
                nuevoTopN.OwnerCollection = Me.btnTopN.Items
                nuevoTopN.Tag = 0
            Else
                oElement.Text = index
                oElement.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
                nuevoTopN.Caption = index
                nuevoTopN.Name = String.Format("topN {0}", index)
                nuevoTopN.OwnerCollection = Me.btnTopN.Items
                nuevoTopN.Tag = index
            End If

            nuevoTopN.Tile.Elements.Add(oElement)
            nuevoTopN.Tile.ItemSize = TileBarItemSize.Medium
            ' Every generated item shares the same handler, which tells the items apart only by
            ' their Tag value.
            AddHandler nuevoTopN.ElementClick, AddressOf aplicarTopN
            Me.btnTopN.Items.Add(nuevoTopN)
        Next
    End Sub

    ''' <summary>
    ''' Fetches province-level market share for the given model and, if the request succeeded, adds
    ''' the province grid to the panel and returns this control; it returns Nothing if the fetch
    ''' failed or returned no table.
    ''' </summary>
    Public Function crearPivotGridLiderProvincial(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As PivotGrid_UserControl
        Try
            ' getCuotaProvincial swallows request errors and returns Nothing, so a failed request
            ' reaches the Else branch instead of the catch below.
            Dim dataTable As DataTable = Me.getCuotaProvincial(o_liderProvincialMarcas)
            If dataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridProvincial(dataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the province report, but uses the dealership-level share endpoint and the
    ''' dealership grid layout.
    ''' </summary>
    Public Function crearPivotGridLiderConcesion(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As PivotGrid_UserControl
        Try
            Dim dataTable As DataTable = Me.getCuotaConcesión(o_liderProvincialMarcas)
            If dataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridConcesion(dataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the province report, using the point-of-sale share endpoint and grid layout.
    ''' </summary>
    Public Function crearPivotGridLiderPuntoVenta(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As PivotGrid_UserControl
        Try
            Dim dataTable As DataTable = Me.getCuotaPuntoVenta(o_liderProvincialMarcas)
            If dataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridPuntoVenta(dataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the registrations grid for one postal code, date range and channel filter; it returns
    ''' Nothing if the query yields no table.
    ''' </summary>
    Public Function crearPivotGridMatriculaciones(CP As String,
                                                  fechaDesde As String,
                                                  fechaHasta As String,
                                                  filtro As Integer,
                                                  filtro2 As String,
                                                  redid As Integer) As PivotGrid_UserControl
        Try
            Dim DataTable As DataTable = Me.getMatriculacinesPotencial(CP,
                                                                       fechaDesde,
                                                                       fechaHasta,
                                                                       filtro,
                                                                       filtro2,
                                                                       redid)
            If DataTable IsNot Nothing Then
                Me.PanelGrid.Controls.Add(m_pivot.crearPivotGridMatriculacionesPotencial(DataTable))
                Return Me
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds and runs a two-step SQL batch. The first step copies the company's sales network
    ''' hierarchy for network redid into the temporary table #tempT. The second step sums monthly
    ''' registrations (mmes) of the user's brand for simulation sales postal codes linked to cP.
    ''' Those sums are grouped by area manager, zone, dealership, point of sale, model,
    ''' municipality, postal code, channel and subchannel.
    ''' </summary>
    Private Function getMatriculacinesPotencial(cP As String,
                                                fechaDesde As String,
                                                fechaHasta As String,
                                                filtro As Integer,
                                                filtro2 As String,
                                                redid As Integer) As DataTable
        Dim query As String
        ' split is stored divided by 100 as a decimal, e.g. 25 becomes 0.25; mat.CPOST is
        ' left-padded to five digits for the join, e.g. 8001 becomes 08001. cP and the user id
        ' have single quotes doubled before insertion. The dates are inserted unquoted, so they
        ' must already be valid SQL expressions for comparison with mat.fecha. The string ends
        ' with a space so the clauses appended below join correctly.
        query = "SELECT DISTINCT
                       region.nombre AS rnombre,
                       arma.nombre AS anombre,
                       zona.nombre AS znombre,
                       concesion.nombre AS cnombre,
                       concesion.idconcesion,
                       concesion.codconcesion,
                       puntos.NOMBRE AS pnombre,
                       puntos.idpv,
                       puntos.codpv,
                       provincia.idprov,
                       provincia.provincia AS nprov,
                       red.nmuni,
                       red.cpost,
                       ((SPLIT * 1.0) / 100) AS split,
                       CONVERT( VARCHAR(25), '') AS HABITAT,
                       0 AS POB,
                       0 AS POB1,
                       0 AS POB2,
                       0 AS POB3,
                       0 AS POB4,
                       0 AS POB5
                INTO #tempT
                FROM((((((idr_idp_redes_7 idr_idp
                          INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION
                                                              AND idr_idp.EMPRESA = region.EMPRESA
                                                              AND idr_idp.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                              AND idr_idp.ID_RED = " & redid & "
                                                              AND idr_idp.ID_RED = region.ID_RED)
                          INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS provincia ON idr_idp.IDPROV = provincia.IDPROV
                                                                                                  AND provincia.IdUser = 'svc_user'
                                                                                                  AND provincia.PassUser = '<PASSWORD>'
                                                                                                  AND provincia.Bbdd = 'galvalia_2012'
                                                                                                  AND provincia.Product = 'galvalia_2012'
                                                                                                  AND idr_idp.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                                                                  AND idr_idp.ID_RED = " & redid & ")
                          INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV
                                                        AND red.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                        AND red.ID_RED = " & redid & ")
                          INNER JOIN zona_redes_7 zona ON red.IDZONA = zona.IDZONA
                                                          AND red.EMPRESA = zona.EMPRESA
                                                          AND red.ID_RED = zona.ID_RED
                                                          AND red.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                          AND red.ID_RED = " & redid & "
                                                          AND red.IDARMA = zona.IDARMA)
                          INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION
                                                                    AND zona.IDZONA = concesion.IDZONA
                                                                    AND zona.EMPRESA = concesion.EMPRESA
                                                                    AND zona.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                                    AND zona.ID_RED = " & redid & "
                                                                    AND zona.ID_RED = concesion.ID_RED
                                                                    AND zona.IDARMA = concesion.IDARMA)
                          INNER JOIN puntosventa_redes_7 puntos ON red.IDCONCESION = puntos.IDCONCESION
                                                                   AND red.IDZONA = puntos.IDZONA
                                                                   AND red.EMPRESA = puntos.EMPRESA
                                                                   AND red.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                                   AND red.ID_RED = " & redid & "
                                                                   AND red.ID_RED = puntos.ID_RED
                                                                   AND red.IDPV = puntos.IDPV
                                                                   AND red.IDARMA = puntos.IDARMA)
                          INNER JOIN Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA
                                                          AND red.EMPRESA = '" & Declaraciones.UserInfo.Empresa & "'
                                                          AND red.ID_RED = " & redid & "
                                                          AND red.ID_RED = Arma.ID_RED
                                                          AND red.IDARMA = Arma.IDARMA
                           AND region.IDREGION IN(00)
 
                                    SELECT red.anombre as 'Área Manager', red.znombre as Zona, red.cnombre as Concesión, red.pnombre as PuntoVenta, dat.marca as Marca, dat.MODELO as Modelo, mat.nmuni as Municipio, mat.cpost as CP, mat.CANALES as Canal, mat.SUBCANAL as Subcanal, sum(mmes) as Matriculaciones
                                      FROM " & Declaraciones.UserInfo.bbddVentas & ".[dbo].[PV_Simulacion] sim, [" & Declaraciones.UserInfo.DataBase & "].dbo.matrix mat, [" & Declaraciones.UserInfo.DataBase & "].dbo.datos dat, #tempT red,
                                        (SELECT DISTINCT CANAL AS CANALES,
                                                                SUBCANAL,
                                                                DESGSUBCANAL
                                                FROM   administracionOnline.dbo.CANAL_SUBCANAL
                                                WHERE  product = 'galvalia_2012') CAN
                                      where
                                      sim.codpos='" & Replace(cP, "'", "''") & "'  and sim.cp_venta=RIGHT('00000' + Ltrim(Rtrim(mat.CPOST)),5)
                                      AND sim.ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and mmes<>0
									  and mat.PRICARID=dat.PRICARID
                                      and can.CANALES = mat.CANALES
                                      and red.nmuni=mat.nmuni and red.cpost=mat.cpost
                                      and dat.marca= '" & Declaraciones.UserInfo.MarcaUsuario & "' 
                                      and mat.fecha>=" & fechaDesde & " and mat.fecha<=" & fechaHasta & " "

        ' filtro selects the channel condition: 0 keeps Particulares, 1 Empresas, 2 both, 4 Rac,
        ' and 5 all three. Filter 3 keeps both Empresas and Particulares and also restricts
        ' can.subcanal to the list in filtro2. Any other value adds no channel condition.
        If filtro = 3 Then      ' si voy a filtrar por subcanales se toman tan solo empresas y particulares
            query = query + "               AND (mat.CANALES='Empresas' or mat.CANALES='Particulares') "
            ' filtro2 is inserted as written inside IN (...), so it must already be a
            ' comma-separated list of SQL literals, e.g. 'A','B'.
            query = query + "               AND can.subcanal IN ( " & filtro2 & ") "
        Else
            If filtro = 0 Then
                query = query + "AND mat.CANALES='Particulares' "
            Else
                If filtro = 1 Then
                    query = query + "AND mat.CANALES='Empresas' "
                Else
                    If filtro = 2 Then
                        query = query + "AND (mat.CANALES='Empresas' or mat.CANALES='Particulares') "
                    Else
                        If filtro = 4 Then
                            query = query + "AND mat.CANALES='Rac' "
                        Else
                            If filtro = 5 Then
                                query = query + "AND (mat.CANALES='Empresas' or mat.CANALES='Particulares' or mat.canales='Rac') "
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The GROUP BY and ORDER BY lists match the non-aggregated columns of the SELECT one to
        ' one, so each row is a unique combination of those columns with its summed registrations.
        query = query + "group by red.anombre, red.znombre, red.cnombre, red.pnombre, dat.marca, dat.MODELO, mat.nmuni, mat.cpost, mat.CANALES, mat.SUBCANAL
									  order by red.anombre, red.znombre, red.cnombre, red.pnombre, dat.marca, dat.MODELO, mat.nmuni, mat.cpost, mat.CANALES, mat.SUBCANAL"

        ' Sends the batch through the shared reader against the user's database and returns the
        ' first table of the result, which is the final SELECT's rows.
        Return PELRAVEL_Base.WebDs.MyReader(query, True, "<READER_KEY>", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
    End Function
#End Region

#Region "DEVOLVER PIVOTGRID"
    ''' <summary>
    ''' Returns the hosted pivot grid, or Nothing when the panel is empty or its first control is
    ''' not a pivot grid; unlike the button handlers, it checks Count before indexing.
    ''' </summary>
    Public Function getPivotGrid() As PivotGridControl
        Try
            If PanelGrid.Controls.Count > 0 Then
                Return TryCast(PanelGrid.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "OBTENER CUOTA DE MERCADO"
    ''' <summary>
    ''' Posts the model to the province share endpoint and returns the resulting table. Any
    ''' exception becomes Nothing, which the creation method treats as no data.
    ''' </summary>
    Private Function getCuotaProvincial(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try

            Return _HttpManager.GetDataTable(
                "AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaProvincialNew",
                    o_liderProvincialMarcas,
                       True)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same request pattern as the province share, against the dealership endpoint; errors are
    ''' likewise turned into Nothing.
    ''' </summary>
    Private Function getCuotaConcesión(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return _HttpManager.GetDataTable(
                "AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaConcesion",
                    o_liderProvincialMarcas,
                       True)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same request pattern as the province share, against the point-of-sale endpoint; errors are
    ''' likewise turned into Nothing.
    ''' </summary>
    Private Function getCuotaPuntoVenta(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As DataTable
        Try
            Return _HttpManager.GetDataTable(
                "AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getCuotaPuntoVenta",
                    o_liderProvincialMarcas,
                       True)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

End Class
