' Sorts the banded grid by a band when its header is clicked, toggling between descending and
' ascending on the band's first column. The sorted_band field carries the marked header from one
' click to the next, so only the current band stays underlined.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid

Partial Public Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

    Private Sub GridViewBrowse_MouseDown(sender As Object, e As MouseEventArgs) Handles advControlCompleto.MouseDown
        Dim h As BandedGridHitInfo = sender.CalcHitInfo(e.Location)
        ' Only clicks on a band header with at least one column act, since the sort uses
        ' Columns(0).
        If h.InBandPanel AndAlso Not h.Band Is Nothing AndAlso h.Band.Columns.Count > 0 Then
            Dim newFont As New Font(h.Band.Columns(0).OwnerBand.AppearanceHeader.Font.FontFamily,
                h.Band.Columns(0).OwnerBand.AppearanceHeader.Font.SizeInPoints,
                FontStyle.Bold Or FontStyle.Underline)

            Dim original_font As New Font(h.Band.Columns(0).OwnerBand.AppearanceHeader.Font.FontFamily,
                h.Band.Columns(0).OwnerBand.AppearanceHeader.Font.SizeInPoints, FontStyle.Bold)

            ' Resets the previously marked band to plain bold, using the clicked band's font
            ' family and size.
            If Not sorted_band Is Nothing Then
                sorted_band.AppearanceHeader.Font = original_font
            End If

            ' SortOrder is read before ClearSorting resets it. An unsorted band goes to
            ' Descending, then Ascending on the next click, then Descending again.
            If h.Band.Columns(0).SortOrder = ColumnSortOrder.Descending Then
                sender.ClearSorting()
                h.Band.Columns(0).SortOrder = ColumnSortOrder.Ascending
            Else
                sender.ClearSorting()
                h.Band.Columns(0).SortOrder = ColumnSortOrder.Descending
            End If

            h.Band.Columns(0).OwnerBand.AppearanceHeader.Font = newFont

            sorted_band = h.Band.Columns(0).OwnerBand

        End If
    End Sub

End Class
