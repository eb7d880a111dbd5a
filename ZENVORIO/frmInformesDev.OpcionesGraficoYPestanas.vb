' Manages the report form's chart pane and its tabs. The chart takes the active tab's pivot grid
' as its data source, and the form sets its type, labels, number formats and crosshair. The first
' control on each non-Help tab is taken to be a pivot grid. DevTab and GenerarCubosDev.Pgrid track
' the current tab and grid, and tab changes refresh them. OpcionesGrafico sets the grid's
' chart-data options and runs before CmbChart_SelectedIndexChanged, which reapplies the
' view-dependent settings. porcSplit keeps the splitter position as a fraction of form height so
' the grid/chart split scales on resize, and two export preferences are saved per user with a
' select, then an insert or update.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports PELRAVEL_Base
Imports DalroVan
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraBars.Docking
Imports NorraNix
Imports DevExpress.LookAndFeel


Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens a modal window listing the source records that were aggregated into the double-clicked
    ''' pivot cell, shown in a read-only grid that the user can group by dragging columns to the
    ''' group panel.
    ''' </summary>
    Public Sub Pgrid_CellDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellEventArgs)

        Dim frm As New XtraForm With {
            .Text = "Profundidad de datos...",
            .StartPosition = FormStartPosition.CenterParent
        }

        Dim grid As New GridControl
        Dim view As New GridView()

        With grid
            .Parent = frm
            .Dock = DockStyle.Fill
            .MainView = view
            .Name = "Reports"
            .Size = New System.Drawing.Size(707, 554)
            ' The view assigned as MainView must also be in ViewCollection for the grid to own and
            ' display it.
            .ViewCollection.AddRange(New BaseView() {view})
            .DataSource = e.CreateDrillDownDataSource()
        End With

        frm.Width = 620
        frm.Height = 300

        ' Limits the row scan of BestFitColumns to the first 1000 rows, so fitting columns on a
        ' large drill-down stays bounded; it must be set before the call below.
        view.BestFitMaxRowCount = 1000

        With view
            .OptionsCustomization.AllowGroup = True
            .OptionsView.ShowGroupPanel = True
            .OptionsBehavior.Editable = False

        End With

        ' Runs after the data source is bound so the column widths reflect the actual drill-down
        ' values.
        view.BestFitColumns()

        frm.ShowDialog()

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here to
        ' release the grid built for this one cell.
        frm.Dispose()
    End Sub
    Private Sub btnTotals_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnTotals.ItemClick
        ' tipoForm is set before Show so the shared form opens in its totals mode; TopMost keeps
        ' it above this form while the user works with the grid.
        frmTopN_Totals.tipoForm = "TOTALS"
        frmTopN_Totals.Show()
        frmTopN_Totals.TopMost = True
    End Sub
    ''' <summary>
    ''' Shows or hides the chart pane for the active tab. When checked, it drops old series, binds
    ''' the chart to the tab's pivot grid, fills the chart-type combo and applies the grid's chart
    ''' options, then leaves the grid all but 200 px of the tab height. When unchecked, it pushes
    ''' the splitter to the bottom and unbinds the chart.
    ''' </summary>
    Private Sub ChkGraphics_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles ChkGraphics.CheckedChanged

        Try

            Dim Grid As PivotGridControl
            DevTab = XtraTab.SelectedTabPage
            ' The Help tab holds no pivot grid, so nothing is charted for it.
            If DevTab.Text = "Help" Then Return
            ' If the tab has no controls or its first control is not a pivot grid, this line
            ' throws and the Catch shows the message instead of toggling the chart.
            Grid = CType(DevTab.Controls(0), PivotGridControl)
            If Grid Is Nothing Then Return

            If ChkGraphics.Checked Then
                ChartDev.Series.Clear()
                ChartDev.DataSource = Grid
                CargarComboBox(Grid)
                OpcionesGrafico(Grid)
                SplitContainerControl1.SplitterPosition = ((XtraTab.Height - 200))
                GrpChart.Visible = True

                ChartDev.Location = New Point(8, 31)
                ChartDev.Height = GrpChart.Height - 35

            Else

                SplitContainerControl1.SplitterPosition = ((Me.Height - SplitContainerControl1.Top))
                GrpChart.Visible = False
                ChartDev.DataSource = Nothing

            End If

            ' Stores the split as a fraction of form height. For example, splitter 600 on an 800
            ' px form gives 0.75, and SizeChanged later puts it at 750 when the form grows to 1000
            ' px.
            porcSplit = SplitContainerControl1.SplitterPosition / Me.Height

            ' This handler only enables the moving-average option; unchecking the chart leaves its
            ' state as it was.
            If ChkGraphics.Checked Then chkMedMovil.Enabled = True

            ' Mirrors the check state in a field so other code can read it without querying the
            ' bar item.
            isGraphicsChecked = ChkGraphics.Checked

            ChartDev.Animate()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try

    End Sub
    ''' <summary>
    ''' Changes the chart view to the ViewType chosen in the combo and reapplies everything that
    ''' depends on the view. The items are cast straight to ViewType, so the combo must hold
    ''' ViewType values. Tab changes also call it with Nothing arguments to restore settings after
    ''' rebinding.
    ''' </summary>
    Public Sub CmbChart_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbChart.SelectedIndexChanged

        Try

            'PivotChartTypeDevExpress.Utils.ArgumentFilteringImmediately change provided view type
            ChartDev.SeriesTemplate.ChangeView(CType(CmbChart.SelectedItem, ViewType))
            'PivotChartTypeToggle show/hide series points
            If ChartDev.SeriesTemplate.Label IsNot Nothing Then
                ' Point labels and the crosshair are exclusive: showing labels turns the crosshair
                ' off and hiding them turns it back on, the same rule ChkPoints_CheckedChanged
                ' applies.
                ChartDev.SeriesTemplate.LabelsVisibility = If(ChkPoints.Checked, DefaultBoolean.True, DefaultBoolean.False)
                ChartDev.CrosshairEnabled = If(ChkPoints.Checked, DefaultBoolean.False, DefaultBoolean.True)
                ChkPoints.Enabled = True
            Else
                ' Views whose template has no label object cannot show point labels, so the option
                ' is greyed out.
                ChkPoints.Enabled = False
            End If
            'PivotChartLegendVisibilityToggle legend visibility if chart view doesn't support series points.
            If Not (TypeOf ChartDev.SeriesTemplate.View Is SimpleDiagramSeriesViewBase) Then
                ' Only sets the legend visible; nothing here hides it again for simple-diagram
                ' views such as pie.
                ChartDev.Legend.Visibility = DefaultBoolean.True
            End If

            'Roté Habilitado en 3D
            If TypeOf ChartDev.Diagram Is Diagram3D Then
                ' On 3D diagrams the user can rotate, zoom and scroll the chart with the mouse.
                Dim diagram3d As Diagram3D = CType(ChartDev.Diagram, Diagram3D)
                diagram3d.RuntimeRotation = True
                diagram3d.RuntimeZooming = True
                diagram3d.RuntimeScrolling = True
            End If

            For Each series As Series In ChartDev.Series
                ' Area-type and 3D bar views get transparency 135 of 255 so overlapping series
                ' stay visible. Other views that support transparency are reset to 0, fully
                ' opaque, in case they were previously an area view.
                Dim providesTransparency As ISupportTransparency = TryCast(series.View, ISupportTransparency)
                If providesTransparency IsNot Nothing Then
                    If TypeOf series.View Is AreaSeriesView OrElse TypeOf series.View Is Area3DSeriesView OrElse TypeOf series.View Is RadarAreaSeriesView OrElse TypeOf series.View Is Bar3DSeriesView Then
                        providesTransparency.Transparency = CByte(135)
                    Else
                        providesTransparency.Transparency = CByte(0)
                    End If
                End If
            Next series
            ' Radar charts use a RadarDiagram rather than an XYDiagram, and Pie, Doughnut and
            ' Funnel have no axes. Any other view with an XYDiagram gets the axis formats; other
            ' diagrams keep their own.
            If CmbChart.SelectedItem.ToString.StartsWith("Radar") Then

                ' The cast assumes every view whose name starts with Radar draws on a
                ' RadarDiagram; an unexpected type throws and is reported by the Catch.
                CType(ChartDev.Diagram, RadarDiagram).RotationDirection = RadarDiagramRotationDirection.Counterclockwise
                CType(ChartDev.Diagram, RadarDiagram).AxisY.Label.TextPattern = "{V:n}"
                ChartDev.SeriesTemplate.LegendTextPattern = "{V:n}"
                ChartDev.SeriesTemplate.Label.TextPattern = "{V:n}"

            ElseIf Not (CmbChart.SelectedItem.ToString.StartsWith("Pie") Or CmbChart.SelectedItem.ToString.StartsWith("Doughnut") Or CmbChart.SelectedItem.ToString.StartsWith("Funnel")) AndAlso TypeOf ChartDev.Diagram Is XYDiagram Then
                With CType(ChartDev.Diagram, XYDiagram)

                    If chkMostrarValoresPorc.Checked Then
                        ' The percent pattern multiplies by 100, so a value of 0.125 is shown as
                        ' 12.50%. Values must therefore already be fractions, not percentages.
                        .AxisY.Label.TextPattern = "{V:0.00%}"
                        ChartDev.SeriesTemplate.LegendTextPattern = "{V:0.00%}"
                        ChartDev.SeriesTemplate.Label.TextPattern = "{V:0.00%}"
                    Else
                        .AxisY.Label.TextPattern = "{V:n}"
                        ChartDev.SeriesTemplate.LegendTextPattern = "{V:n}"
                        ChartDev.SeriesTemplate.Label.TextPattern = "{V:n}"
                    End If

                End With
            End If

            ' Diagrams without XY axes always get the plain number format, so percent formatting
            ' never reaches pie, doughnut, funnel or radar labels.
            If Not TypeOf ChartDev.Diagram Is XYDiagram Then ChartDev.SeriesTemplate.Label.TextPattern = "{V:n}"

            ' The crosshair snaps to the nearest argument and shows one common label with every
            ' series' value, with the argument line and label hidden.
            With ChartDev.CrosshairOptions
                .ShowArgumentLabels = False
                .ShowArgumentLine = False
                .ShowValueLabels = True
                .ShowValueLine = True
                .SnapMode = CrosshairSnapMode.NearestArgument
                .ValueLineColor = System.Drawing.Color.DarkGray
                .ShowCrosshairLabels = True
                .ShowGroupHeaders = True
                .CrosshairLabelMode = CrosshairLabelMode.ShowCommonForAllSeries
                .HighlightPoints = True
            End With

            'si no tiene % o gran total medida movil sin porcentaje
            AñadirMedidaMovil(chkMedMovil.Checked)

            ' Replays the chart's load animation so the change of view is visible.
            ChartDev.Animate()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try

    End Sub
    ''' <summary>
    ''' Shows or hides point labels and swaps crosshair state to match. Unlike the chart-type
    ''' handler, the plain format here is n2, which fixes two decimals with group separators.
    ''' </summary>
    Private Sub ChkPoints_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPoints.CheckedChanged

        Try
            ChartDev.SeriesTemplate.LabelsVisibility = If(ChkPoints.Checked, DefaultBoolean.True, DefaultBoolean.False)

            If chkMostrarValoresPorc.Checked Then
                ChartDev.SeriesTemplate.LegendTextPattern = "{V:0.00%}"
                ChartDev.SeriesTemplate.Label.TextPattern = "{V:0.00%}"
            Else
                ChartDev.SeriesTemplate.LegendTextPattern = "{V:n2}"
                ChartDev.SeriesTemplate.Label.TextPattern = "{V:n2}"
            End If

            ChartDev.CrosshairEnabled = If(ChkPoints.Checked, DefaultBoolean.False, DefaultBoolean.True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try
    End Sub

    ''' <summary>
    ''' Switches whether the pivot grid supplies chart series from its columns instead of its rows,
    ''' so the same data is charted transposed.
    ''' </summary>
    Private Sub ChkSeries_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSeries.CheckedChanged
        Try
            Dim Grid As PivotGridControl
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Return
            Grid = CType(DevTab.Controls(0), PivotGridControl)
            If Grid Is Nothing Then Return

            Grid.OptionsChartDataSource.ProvideDataByColumns = ChkSeries.Checked
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try
    End Sub

    ''' <summary>
    ''' When checked, the chart is built only from the cells selected in the pivot grid, not the
    ''' whole visible grid.
    ''' </summary>
    Private Sub ChkSelection_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelection.CheckedChanged
        Try
            Dim Grid As PivotGridControl
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Return
            Grid = CType(DevTab.Controls(0), PivotGridControl)
            If Grid Is Nothing Then Return

            Grid.OptionsChartDataSource.SelectionOnly = ChkSelection.Checked
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try
    End Sub
    ''' <summary>
    ''' Brings ChkPoints into line with the template's current label state and sets the grid's
    ''' chart-data options. Arguments use the fields' display text, and row and column totals are
    ''' left out so totals do not appear as extra points. The chart is capped at 50 series and 240
    ''' points per series.
    ''' </summary>
    Public Sub OpcionesGrafico(ByRef Grid As PivotGridControl)

        Try

            ' If this assignment changes the check state, ChkPoints_CheckedChanged runs and
            ' rewrites the label and legend patterns.
            ChkPoints.Checked = ChartDev.SeriesTemplate.LabelsVisibility = DevExpress.Utils.DefaultBoolean.[True]

            Grid.OptionsChartDataSource.FieldValuesProvideMode = PivotChartFieldValuesProvideMode.DisplayText
            Grid.OptionsChartDataSource.ProvideDataByColumns = ChkSeries.Checked
            Grid.OptionsChartDataSource.SelectionOnly = ChkSelection.Checked
            Grid.OptionsChartDataSource.ProvideColumnTotals = False
            Grid.OptionsChartDataSource.ProvideRowTotals = False
            Grid.OptionsChartDataSource.MaxAllowedSeriesCount = 50
            Grid.OptionsChartDataSource.MaxAllowedPointCountInSeries = 240

            'Line argument in Crosshair
            ChartDev.CrosshairOptions.ShowArgumentLine = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Simmix")
        End Try


    End Sub
    Private Sub XtraTab_ControlAdded(sender As Object, e As ControlEventArgs) Handles XtraTab.ControlAdded
        ' Each newly added tab page becomes the selected one, which raises SelectedPageChanged and
        ' rebinds the chart to it.
        XtraTab.SelectedTabPage = CType(e.Control, DevExpress.XtraTab.XtraTabPage)
    End Sub
    Private Sub XtraTab_ControlRemoved(sender As Object, e As ControlEventArgs) Handles XtraTab.ControlRemoved
        ' Once the last tab is removed, the toolbar buttons are disabled and the chart pane is
        ' hidden because there is no grid left to chart.
        If XtraTab.TabPages.Count < 1 Then
            HabilitarBotones(False)
            GrpChart.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' On a tab change, the shared Pgrid is pointed at the new page's grid and customization forms
    ''' and helper windows are closed. If the chart is on, it is rebound to the new grid and its
    ''' view settings are reapplied.
    ''' </summary>
    Private Sub XtraTab_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTab.SelectedPageChanged

        DevTab = XtraTab.SelectedTabPage
        If DevTab IsNot Nothing AndAlso DevTab.Text <> "Help" AndAlso DevTab IsNot Nothing AndAlso DevTab.Controls.Count >= 1 Then
            ' e.Page is the page just selected, so this is the same page held in DevTab.
            GenerarCubosDev.Pgrid = CType(e.Page.Controls(0), PivotGridControl)
            Try

                ' Closes the customization form of every tab's grid. Tabs whose first control is
                ' not a pivot grid are skipped, and any other failure here is swallowed.
                For Each xtra As DevExpress.XtraTab.XtraTabPage In XtraTab.TabPages
                    Dim grid = If(xtra.Controls.Count > 0, TryCast(xtra.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl), Nothing)
                    ' Only pivot grids are touched; tabs with no controls or another control type
                    ' are skipped.
                    If grid IsNot Nothing Then grid.DestroyCustomization()
                Next

                ' The helper windows are closed so they are not left open on the previous grid;
                ' any failure here is ignored so the tab switch continues.
                frmTopN_Totals.Close()
                frmLstCamposCubo.Close()

            Catch ex As Exception

            End Try

            If ChkGraphics.Checked Then

                ChartDev.Series.Clear()

                ChartDev.DataSource = GenerarCubosDev.Pgrid

                OpcionesGrafico(GenerarCubosDev.Pgrid)
                ' Rebinding resets the generated series, so the view-specific settings from the
                ' chart-type handler are applied again.
                CmbChart_SelectedIndexChanged(Nothing, Nothing)

            End If

        End If


    End Sub
    Private Sub BarBtnListaCampos_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnListaCampos.ItemClick


        Try
            Dim Grid As PivotGridControl
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Return
            Grid = CType(DevTab.Controls(0), PivotGridControl)
            If Grid Is Nothing Then Exit Sub

            ' The field list opens only when a pivot-grid tab is active; any error, including a
            ' tab with no controls, is swallowed.
            frmLstCamposCubo.ShowDialog()
            ' Disposing the default instance means the next access creates a fresh form.
            frmLstCamposCubo.Dispose()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when the text of the first data-area field contains a percent sign. With no
    ''' current grid it returns the default False; with no data fields the index throws, the Catch
    ''' swallows it and it also returns False.
    ''' </summary>
    Private Function isPorcFirstMedida() As Boolean
        Try

            If GenerarCubosDev.Pgrid Is Nothing Then Exit Function

            If GenerarCubosDev.Pgrid.GetFieldsByArea(PivotArea.DataArea)(0).ToString.Contains("%") Then
                isPorcFirstMedida = True
            Else
                isPorcFirstMedida = False
            End If

        Catch ex As Exception

        End Try

    End Function
    Private Sub lblChartPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblChartPreview.Click
        If ChartDev IsNot Nothing Then
            ' Wraps the chart in a printable link and shows a landscape ribbon preview scaled to
            ' one page wide, styled with this form's look and feel. The link and printing system
            ' are disposed once the preview closes.
            Dim ps As New PrintingSystem()
            Dim composite As New CompositeLink(ps)
            composite.Links.Add(New PrintableComponentLink() With {
                .Component = ChartDev
            })

            composite.Landscape = True
            composite.PrintingSystem.Document.AutoFitToPagesWidth = 1

            composite.ShowRibbonPreviewDialog(Me.LookAndFeel)
            composite.Dispose()
            ps.Dispose()

        End If

    End Sub
    Private Sub chkMostrarValoresPorc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMostrarValoresPorc.CheckedChanged

        Try
            ' The cast throws for diagrams without XY axes, and the empty Catch then leaves the
            ' chart unchanged.
            With CType(ChartDev.Diagram, XYDiagram)

                If chkMostrarValoresPorc.Checked Then
                    .AxisY.Label.TextPattern = "{V:0.00%}"
                    ChartDev.SeriesTemplate.LegendTextPattern = "{V:0.00%}"
                    ChartDev.SeriesTemplate.Label.TextPattern = "{V:0.00%}"
                Else
                    .AxisY.Label.TextPattern = "{V:n}"
                    ChartDev.SeriesTemplate.LegendTextPattern = "{V:n}"
                    ChartDev.SeriesTemplate.Label.TextPattern = "{V:n}"
                End If

                ' Passes the same flag on, so the zero line follows the percent setting.
                AñadirLineadeCero(chkMostrarValoresPorc.Checked)

            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub spinMedMov_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles spinMedMov.EditValueChanged

        Try
            ' A new period from the spin editor rebuilds the moving average through the same
            ' routine as the checkbox.
            AñadirMedidaMovil(chkMedMovil.Checked)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Collects the moving-average indicators on the first series only. Returns Nothing when there
    ''' are no series or the first series is not a 2D XY view; otherwise returns a list, which may
    ''' be empty.
    ''' </summary>
    Private ReadOnly Property MovingAverageIndicators As System.Collections.Generic.List(Of MovingAverage)
        Get
            If ChartDev.Series.Count = 0 Then
                Return Nothing
            End If
            Dim xyView As XYDiagram2DSeriesViewBase = TryCast(ChartDev.Series(0).View, XYDiagram2DSeriesViewBase)

            If xyView Is Nothing Then
                Return Nothing
            End If

            Dim indicators As New List(Of MovingAverage)()
            For Each indicator As Indicator In xyView.Indicators
                Dim movingAverage As MovingAverage = TryCast(indicator, MovingAverage)
                If movingAverage IsNot Nothing Then
                    indicators.Add(movingAverage)
                End If
            Next indicator
            If indicators IsNot Nothing Then
                Return indicators
            End If
            Return Nothing
        End Get
    End Property
    Private Sub chkMedMovil_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMedMovil.CheckedChanged
        AñadirMedidaMovil(chkMedMovil.Checked)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its SQL literal; for example, O'Brien
    ''' becomes O''Brien. Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves the column-name export choice as YES or NO under the key EXPORTNOMBRECOLUMNAS for this
    ''' user, product and database. A row is looked up first, then inserted if absent or updated if
    ''' present, so each key has at most one row per user.
    ''' </summary>
    Private Sub chkNombreColumnas_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles chkNombreColumnas.CheckedChanged
        UserInfo.ExportNombreColumnas = chkNombreColumnas.Checked

        Dim sql As String = String.Format("Select * from administracionOnline.dbo.usrOpcionesOnline where iduser='{0}' and passuser='{1}' and Product='{2}' and BbDd='{3}' and tipo='{4}' ", SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTNOMBRECOLUMNAS")

        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "<PASSWORD>", "Table", UserInfo.DataBase)

        Dim VALOR As String = "YES"
        If UserInfo.ExportNombreColumnas = False Then VALOR = "NO"

        If ds.Tables("Table").Rows.Count = 0 Then
            ' The insert gives six values with no column list, so it depends on the table's column
            ' order: user, password, product, database, key, value.
            sql = String.Format("insert into administracionOnline.dbo.usrOpcionesOnline values ('{0}','{1}','{2}','{3}','{4}','{5}')", SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTNOMBRECOLUMNAS", VALOR)
        Else
            sql = String.Format("update administracionOnline.dbo.usrOpcionesOnline set VALOR='{0}' WHERE iduser='{1}' and passuser='{2}' and Product='{3}' and BbDd='{4}' and tipo='{5}' ", VALOR, SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTNOMBRECOLUMNAS")
        End If

        ' The same call that read the lookup runs the insert or update, with its second argument
        ' False here instead of True.
        WebDs.MyReader(sql, False, "<PASSWORD>", "Table", UserInfo.DataBase)

    End Sub
    ''' <summary>
    ''' Stores the cube-information export choice the same way, under the key EXPORTINFORMACIONCUBO.
    ''' </summary>
    Private Sub chkExportInformacionCubo_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles chkExportInformacionCubo.CheckedChanged
        UserInfo.ExportInformacionCubo = chkExportInformacionCubo.Checked

        Dim sql As String = String.Format("Select * from administracionOnline.dbo.usrOpcionesOnline where iduser='{0}' and passuser='{1}' and Product='{2}' and BbDd='{3}' and tipo='{4}' ", SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTINFORMACIONCUBO")

        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "<PASSWORD>", "Table", UserInfo.DataBase)

        Dim VALOR As String = "YES"
        If UserInfo.ExportInformacionCubo = False Then VALOR = "NO"

        If ds.Tables("Table").Rows.Count = 0 Then
            sql = String.Format("insert into administracionOnline.dbo.usrOpcionesOnline values ('{0}','{1}','{2}','{3}','{4}','{5}')", SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTINFORMACIONCUBO", VALOR)
        Else
            sql = String.Format("update administracionOnline.dbo.usrOpcionesOnline set VALOR='{0}' WHERE iduser='{1}' and passuser='{2}' and Product='{3}' and BbDd='{4}' and tipo='{5}' ", VALOR, SqlText(UserInfo.IdUser), SqlText(UserInfo.PassUser), SqlText(UserInfo.Product), SqlText(UserInfo.DataBase), "EXPORTINFORMACIONCUBO")
        End If

        WebDs.MyReader(sql, False, "<PASSWORD>", "Table", UserInfo.DataBase)
    End Sub

    Private Sub frmInformesDev_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' porcSplit stays 0 until the chart has been toggled once, so before that a resize leaves
        ' the splitter where it is.
        If porcSplit <> 0 Then
            ' Keeps the grid/chart split at the same fraction of the new form height.
            SplitContainerControl1.SplitterPosition = Me.Height * porcSplit
        End If
    End Sub
    Private Sub SplitContainerControl1_MouseUp(sender As Object, e As EventArgs) Handles SplitContainerControl1.MouseUp
        DevTab = XtraTab.SelectedTabPage
        If DevTab Is Nothing OrElse DevTab.Text = "Help" Then Return

        ' After the user drags the splitter, the new position is stored as a fraction, but only
        ' once a fraction already exists from toggling the chart.
        If porcSplit <> 0 Then porcSplit = SplitContainerControl1.SplitterPosition / Me.Height

    End Sub
End Class
