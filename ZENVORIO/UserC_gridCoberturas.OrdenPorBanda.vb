' Clicking a band header in the banded grid sorts the grid by that band's first column and marks
' the header bold and underlined. The sorted_band field remembers the last marked band, so its
' header can be set back to plain bold on the next click.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo

Partial Public Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    Private Sub GridViewBrowse_MouseDown(sender As Object, e As MouseEventArgs) Handles advControlCompleto.MouseDown
        ' sender is typed Object, so CalcHitInfo and ClearSorting are resolved at run time and
        ' sender must be the banded view.
        Dim h As BandedGridHitInfo = sender.CalcHitInfo(e.Location)
        Dim apariencia_columna_cabecera_default, apariencia_columna_cabecera_seleccionada As System.Drawing.Font
        ' Only clicks on a band header whose band has at least one column change sorting; all
        ' other clicks are ignored.
        If h.InBandPanel AndAlso h.Band IsNot Nothing AndAlso h.Band.Columns.Count > 0 Then
            apariencia_columna_cabecera_seleccionada = New System.Drawing.Font(h.Band.Columns.Item(0).OwnerBand.AppearanceHeader.Font.FontFamily, h.Band.Columns.Item(0).OwnerBand.AppearanceHeader.Font.SizeInPoints, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
            apariencia_columna_cabecera_default = New System.Drawing.Font(h.Band.Columns.Item(0).OwnerBand.AppearanceHeader.Font.FontFamily, h.Band.Columns.Item(0).OwnerBand.AppearanceHeader.Font.SizeInPoints, System.Drawing.FontStyle.Bold)

            ' The previous band is reset first, so clicking the same band again still ends with
            ' the underline applied.
            If sorted_band IsNot Nothing Then
                sorted_band.AppearanceHeader.Font = apariencia_columna_cabecera_default
            End If

            ' Any state other than Descending, including unsorted, goes to Descending, so clicks
            ' cycle Descending, Ascending, Descending.
            If h.Band.Columns.Item(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending Then
                ' ClearSorting leaves this one column as the only sort key.
                sender.ClearSorting
                h.Band.Columns.Item(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            Else
                sender.ClearSorting
                h.Band.Columns.Item(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending
            End If

            h.Band.Columns.Item(0).OwnerBand.AppearanceHeader.Font = apariencia_columna_cabecera_seleccionada
            sorted_band = h.Band.Columns.Item(0).OwnerBand
        End If
    End Sub

End Class
