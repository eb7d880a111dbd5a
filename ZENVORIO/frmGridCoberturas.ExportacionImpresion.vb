' Builds a landscape print preview of the coverage grid and handles the grid's band-header sorting
' and its number-format switch. The export button chains three links in order: a title area (with
' the map image when the map form is open), the grid control itself, and a text area holding the
' current selection; a footer handler adds notes to every page. The title handler stores the
' printable width in printY, and the selection handler reads it, so the title link has to be built
' first. mostrarEnMillones is set by the format checkbox and drives both the grid reload and the
' footer note.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Utils.Menu
Imports DevExpress.Data
Imports DevExpress.XtraMap
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraGrid
Imports DevExpress.XtraReports
Imports DevExpress.XtraPrinting.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPrintingLinks
Imports System.Drawing.Printing

Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo

Partial Public Class frmGridCoberturas
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Both footer texts use rectangles at 0,0; Near alignment puts the millions note on the
        ''' left and Far alignment puts the brand on the right. The brand is drawn whether or not
        ''' the note is shown.
        ''' </summary>
        Private Sub composLink_CreateMarginalFooterArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
            If mostrarEnMillones Then
                Dim brick As PageInfoBrick = e.Graph.DrawPageInfo(PageInfo.None, "(*) Los valores de población se muestran en millones", Color.Black, New RectangleF(0, 0, 400, 50), BorderSide.None)
                brick.Font = New Font("Arial", 8, FontStyle.Bold)
                brick.Alignment = BrickAlignment.Near
            End If
            Dim brick2 As PageInfoBrick = e.Graph.DrawPageInfo(PageInfo.None, "SIMMIX" & Chr(174), Color.Black, New RectangleF(0, 0, 75, 50), BorderSide.None)
            brick2.Font = New Font("Arial", 8, FontStyle.Bold)
            brick2.Alignment = BrickAlignment.Far
        End Sub
        Private Sub linkGrid1Report_CreateDetailArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)

            ' The sender is grid1Link from BtnExportar_ItemClick, so its printing system carries
            ' the landscape page settings used here.
            Dim n As Link = TryCast(sender, Link)

            ' Obtain the size of a page's printable area.  
            Dim ps As System.Drawing.RectangleF = n.PrintingSystem.PageSettings.UsablePageRect

            Dim brick As New TextBrick()

            ' The title names the map only when the map form is open, and the period always comes
            ' from desde and hasta.
            If FormsOpen.Mapacoberturas Then

                brick.Text = "Mapa y grid de coberturas - Periodo: " & desde & " - " & hasta
            Else

                brick.Text = "Grid de coberturas - Periodo: " & desde & " - " & hasta
            End If


            brick.Font = New Font("Arial", 12)
            ' The title takes 96% of the usable width, so a width of 1000 gives 960. printY keeps
            ' that width for the selection text drawn later.
            brick.Rect = New RectangleF(0, 0, ps.Width * 0.96F, 34)
            printY = ps.Width * 0.96F

            brick.BorderWidth = 0
            brick.BackColor = Color.SeaShell
            brick.HorzAlignment = DevExpress.Utils.HorzAlignment.Center
            brick.VertAlignment = DevExpress.Utils.VertAlignment.Center
            e.Graph.DrawBrick(brick)

            If FormsOpen.Mapacoberturas Then
                ' The map sits below the title starting at y=30, so it overlaps the 34-unit title
                ' by 4. Its height is 96% of the page minus 34, so a page height of 700 gives 672
                ' - 34 = 638. ZoomImage keeps the image's proportions inside that rectangle.
                Dim i As ImageBrick = e.Graph.DrawImage(frmMapaCoberturas.m_printMapa.getMapaAsImage(frmMapaCoberturas.MapCtrl), New RectangleF(0, 30, ps.Width * 0.96F, ps.Height * 0.96F - 34))

                i.BorderWidth = 0

                i.SizeMode = ImageSizeMode.ZoomImage
            End If

        End Sub

        Private Sub linkGrid2Report_CreateDetailArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)

            Dim s As String = seleccion
            e.Graph.StringFormat = New BrickStringFormat(StringAlignment.Near, StringAlignment.Center)
            e.Graph.Font = New Font("Arial Narrow", 8)
            e.Graph.BackColor = Color.Transparent
            e.Graph.ForeColor = Color.Gray
            e.Graph.BorderColor = Color.Transparent

            ' The first rectangle is a transparent 8-unit spacer, so the selection text starts at
            ' y=8 in a box printY wide and 128 high.
            Dim firstSz As New SizeF(printY, 8)
            Dim firstR As New RectangleF(New PointF(0, 0), firstSz)

            Dim secondSz As New SizeF(printY, 128)
            Dim secondR As New RectangleF(New PointF(0, 8), secondSz)
            e.Graph.DrawRect(firstR, BorderSide.None, Color.Transparent, Color.Transparent)
            e.Graph.DrawString(s, secondR)

        End Sub


        Private Sub BtnExportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportar.ItemClick

            Dim compositeLink As New CompositeLink(New PrintingSystem())

            AddHandler compositeLink.CreateMarginalFooterArea, AddressOf composLink_CreateMarginalFooterArea
            Dim componentLink1 As New PrintableComponentLink()
            Dim grid1Link As New Link()
            AddHandler grid1Link.CreateDetailArea, AddressOf linkGrid1Report_CreateDetailArea
            Dim grid2Link As New Link()
            AddHandler grid2Link.CreateDetailArea, AddressOf linkGrid2Report_CreateDetailArea
            ' The grid prints with whatever sort order and value format it currently shows.
            componentLink1.Component = gridControl1

            ' Add the links to the CompositeLink. They are printed in the order in which they have been added.  
            compositeLink.Links.Add(grid1Link)
            ' Links print in the order they are added, and that order also makes printY set before
            ' linkGrid2Report_CreateDetailArea reads it.
            compositeLink.Links.Add(componentLink1)
            compositeLink.Links.Add(grid2Link)

            ' Create the report and show the Ribbon Preview.  
            compositeLink.EnablePageDialog = True
            compositeLink.Landscape = True
            compositeLink.Margins.Left = 3
            compositeLink.Margins.Right = 3
            compositeLink.Margins.Top = 8
            ' The larger bottom margin leaves room for the footer drawn by
            ' composLink_CreateMarginalFooterArea.
            compositeLink.Margins.Bottom = 50
            ' The form is made invisible while the modal preview is open and shown again once it
            ' closes.
            Me.Opacity = 0

            compositeLink.ShowRibbonPreviewDialog(Me.LookAndFeel)
            Me.Opacity = 1
            ' The printing system is saved before the link is disposed so it can be disposed as
            ' well.
            Dim printSys As PrintingSystemBase = compositeLink.PrintingSystem
            compositeLink.Dispose()
            printSys.Dispose()

        End Sub


        Private Sub chkFormato_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFormato.CheckStateChanged
            ' A reload is needed because the grid values change scale, and the footer note on the
            ' next export follows the same flag.
            mostrarEnMillones = DirectCast(sender, CheckEdit).Checked
            RecargarGrid(mostrarEnMillones)
        End Sub

        Private Sub GridViewBrowse_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles advBandedGridView1.MouseDown
            Dim View As BandedGridView = advBandedGridView1
            Dim hitInfo As BandedGridHitInfo = View.CalcHitInfo(e.Location)

            If hitInfo.InBandPanel AndAlso hitInfo.Band IsNot Nothing Then
                If hitInfo.Band.Columns.Count > 0 Then
                    ' Bold plus underline marks the band that is sorted now, and plain bold
                    ' restores the band that was sorted before.
                    Dim newFont As New Font(hitInfo.Band.Columns(0).OwnerBand.AppearanceHeader.Font.FontFamily, hitInfo.Band.Columns(0).OwnerBand.AppearanceHeader.Font.SizeInPoints, FontStyle.Bold Or FontStyle.Underline)
                    Dim newFontErase As New Font(hitInfo.Band.Columns(0).OwnerBand.AppearanceHeader.Font.FontFamily, hitInfo.Band.Columns(0).OwnerBand.AppearanceHeader.Font.SizeInPoints, FontStyle.Bold)
                    If sorted_band IsNot Nothing Then
                        sorted_band.AppearanceHeader.Font = newFontErase
                    End If
                    ' ClearSorting leaves only one sorted column. A column that is descending
                    ' turns ascending; any other state, including unsorted, turns descending, so
                    ' the first click on a band sorts it descending.
                    If hitInfo.Band.Columns(0).SortOrder = ColumnSortOrder.Descending Then
                        sender.ClearSorting()
                        hitInfo.Band.Columns(0).SortOrder = ColumnSortOrder.Ascending
                    Else
                        sender.ClearSorting()
                        hitInfo.Band.Columns(0).SortOrder = ColumnSortOrder.Descending
                    End If
                    hitInfo.Band.Columns(0).OwnerBand.AppearanceHeader.Font = newFont
                    ' The band is remembered so its underline can be removed on the next band
                    ' click.
                    sorted_band = hitInfo.Band.Columns(0).OwnerBand
                End If
            End If
        End Sub

    End Class
