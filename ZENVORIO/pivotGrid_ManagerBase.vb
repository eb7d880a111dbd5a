' Base class for pivot grid screens. It holds one protected routine that applies a common layout
' to a DevExpress PivotGridControl: behaviour, menu, hint and customization options, plus
' per-field rules on which areas each field may be dragged to. Because the loop only touches
' fields already in the grid, derived classes must call it after their fields are defined.
' Settings are batched between BeginUpdate and EndUpdate so the grid refreshes once.
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.Drawing
Imports PELRAVEL

Public Class pivotGrid_ManagerBase
    Protected Sub retoquesPgridExtracted(pGrid As DevExpress.XtraPivotGrid.PivotGridControl)

        ' Catch only rethrows with the original stack, so any failure propagates to the caller.
        Try
            With pGrid
                .OptionsFilterPopup.ShowOnlyAvailableItems = True
                .BeginUpdate()
                ' Async mode makes the grid compute data in the background, keeping the UI
                ' responsive on large sources.
                .OptionsBehavior.UseAsyncMode = True
                .OptionsData.AutoExpandGroups = DevExpress.Utils.DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = DevExpress.XtraPivotGrid.PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True
                .OptionsView.RowTotalsLocation = DevExpress.XtraPivotGrid.PivotRowTotalsLocation.Far
                .OptionsCustomization.AllowPrefilter = True
                .OptionsData.FilterByVisibleFieldsOnly = True

                ' Branch order matters: a field in the data area gets data styling even if named
                ' Tiempo, PuntoVenta or Marca.
                For Each componente As DevExpress.XtraPivotGrid.PivotGridField In pGrid.Fields
                    'Color de Cell
                    With componente
                        If .Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then

                            ' Data fields are pinned to the data area, and their plain cells,
                            ' totals and grand totals share one text colour, with totals in bold
                            ' Arial 8.
                            .AllowedAreas = DevExpress.XtraPivotGrid.PivotGridAllowedAreas.DataArea
                            .Appearance.Cell.ForeColor = System.Drawing.Color.FromArgb(14, 66, 121)
                            .Appearance.CellGrandTotal.ForeColor = System.Drawing.Color.FromArgb(14, 66, 121)
                            .Appearance.CellTotal.ForeColor = System.Drawing.Color.FromArgb(14, 66, 121)
                            .Appearance.CellTotal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
                            .Appearance.CellGrandTotal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)


                        ElseIf componente.FieldName = "Tiempo" Then
                            ' Tiempo and PuntoVenta are compared case-sensitively, so a field
                            ' named "tiempo" falls through to the row-only rule.
                            .AllowedAreas = DevExpress.XtraPivotGrid.PivotGridAllowedAreas.RowArea Or DevExpress.XtraPivotGrid.PivotGridAllowedAreas.ColumnArea


                        ElseIf componente.FieldName = "PuntoVenta" Then
                            .AllowedAreas = DevExpress.XtraPivotGrid.PivotGridAllowedAreas.RowArea Or DevExpress.XtraPivotGrid.PivotGridAllowedAreas.ColumnArea

                        ElseIf componente.FieldName.ToUpper = "MARCA" Then
                            ' ToUpper makes this match case-insensitive: "Marca" becomes "MARCA"
                            ' and may go in rows or columns.
                            .AllowedAreas = DevExpress.XtraPivotGrid.PivotGridAllowedAreas.RowArea Or DevExpress.XtraPivotGrid.PivotGridAllowedAreas.ColumnArea

                        Else
                            ' Every other non-data field can only be placed in the row area.
                            .AllowedAreas = DevExpress.XtraPivotGrid.PivotGridAllowedAreas.RowArea
                        End If
                    End With

                Next

                .OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
                ' Together with the customization form, this lets users hide any field and bring
                ' it back from the form.
                .OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always
                .OptionsCustomization.AllowCustomizationForm = True

                ' Sorting by a summary starts in descending order, largest values first.
                .OptionsBehavior.SortBySummaryDefaultOrder = DevExpress.XtraPivotGrid.PivotSortBySummaryOrder.Descending
                .OptionsMenu.EnableFormatRulesMenu = True
                .OptionsView.ShowFilterHeaders = False

                ' Closes the batch opened by BeginUpdate, applying all of the above in a single
                ' refresh.
                .EndUpdate()

            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
