' Exports a DevExpress MapControl to a PNG image and either shows it in a print preview,
' optionally followed by a pivot grid, or hands it back as a Link or Image. The exported picture
' is kept in mapImage, which insertMapa reads when the printing system builds a link's detail
' area, so the field must hold the image before the document is created. printMapa and
' getMapaAsLink set the field, and Dispose releases it. Instance lazily creates one shared object,
' but the public constructor still allows separate instances.
Imports System
Imports System.IO
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraMap
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks


Public Class PrintMapa_Manager
    Implements IDisposable

    Private mapImage As Image = Nothing

#Region "Singleton"
    Private Shared FInstance As PrintMapa_Manager = Nothing
    ''' <summary>
    ''' Typed as Object, so callers must cast before calling any member.
    ''' </summary>
    Public Shared ReadOnly Property Instance As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New PrintMapa_Manager()
            End If
            Return FInstance
        End Get
    End Property
    Public Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' Releases only the cached map image; a second call does nothing because the field is reset to
    ''' Nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mapImage Is Nothing Then
            mapImage.Dispose()
            mapImage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds a landscape A4 composite document: map page, page break, then the pivot grid when
    ''' given, with a bold header and a dated footer.
    ''' </summary>
    Public Sub printMapa(ByRef map As MapControl, headerText As String, lookAndFeel As UserLookAndFeel, Optional ByVal pGrid As PivotGridControl = Nothing)
        Try
            Dim composite_link As New CompositeLink(New PrintingSystem())

            Dim link_separator = New Link()
            AddHandler link_separator.CreateDetailArea, AddressOf insertPageBreak

            composite_link.EnablePageDialog = True
            With composite_link
                .Margins.Left = 40
                .Margins.Right = 40
                .Margins.Top = 60
                .Margins.Bottom = 40

                .PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                Dim right As Integer = composite_link.PrintingSystem.PageSettings.UsablePageSize.Width
                .Landscape = True
            End With

            Dim ms As New MemoryStream()
            map.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Png)
            ' Copying into a new Bitmap detaches the image from the stream, which GDI+ otherwise
            ' needs kept open for the image's lifetime; this is why the stream can be disposed
            ' below.
            Using img As Image = Image.FromStream(ms)
                mapImage = New Bitmap(img)
            End Using
            ms.Dispose()

            Dim link_mapa = New Link()
            AddHandler link_mapa.CreateDetailArea, AddressOf insertMapa

            ' Order matters: the separator after the map forces the grid onto a new page.
            composite_link.Links.Add(link_mapa)
            composite_link.Links.Add(link_separator)

            If (Not pGrid Is Nothing) Then
                Dim pc_link As New PrintableComponentLink()
                pc_link.Component = pGrid
                ' Smart splitting avoids cutting bricks when the grid is wider than one page.
                pc_link.VerticalContentSplitting = DevExpress.XtraPrinting.VerticalContentSplitting.Smart
                composite_link.Links.Add(pc_link)
            End If

            Dim headerArea As New PageHeaderArea()
            headerArea.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            headerArea.Content.Add(headerText)
            Dim footerArea As New PageFooterArea()
            footerArea.Content.Add(String.Format("SIMMIX® -- {0}", Now.ToShortDateString()))
            composite_link.PageHeaderFooter = New PageHeaderFooter(headerArea, footerArea)

            ' Creating the preview document is what raises the CreateDetailArea handlers, so
            ' mapImage is already set at this point.
            composite_link.ShowRibbonPreview(lookAndFeel)

        Catch ex As Exception
            ' Rethrows with the original stack; the handler adds no behaviour.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The returned link draws whatever mapImage holds when its document is built, so a later
    ''' printMapa or getMapaAsLink call changes what this link prints.
    ''' </summary>
    Public Function getMapaAsLink(ByRef map As MapControl) As Link
        Try
            Dim ms As New MemoryStream()
            map.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Png)
            mapImage = Image.FromStream(ms)
            ms.Dispose()
            Dim link As New Link()
            AddHandler link.CreateDetailArea, AddressOf insertMapa
            Return link
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Leaves mapImage untouched; the caller owns the returned image.
    ''' </summary>
    Public Function getMapaAsImage(ByRef map As MapControl) As Image
        Try
            Dim ms As New MemoryStream()
            map.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Png)
            Dim myImage As Image = Image.FromStream(ms)
            ms.Dispose()
            Return myImage
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub insertPageBreak(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        ' A break at position 0 of this link's area makes the next link start on a new page.
        e.Graph.PrintingSystem.InsertPageBreak(0)
    End Sub

    Public Sub insertMapa(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        ' Sizes come from the usable page area; with a 1000 by 700 rectangle the band is 960 by 34
        ' and the image 960 by 638 (700 × 0.96 − 34) starting at y 30, overlapping the band by 4.
        Dim rect As System.Drawing.RectangleF = (TryCast(sender, Link)).PrintingSystem.PageSettings.UsablePageRect

        ' Empty, borderless, transparent text brick that only reserves a title band above the map.
        Dim t As TextBrick = New TextBrick()
        t.Text = ""
        t.Font = New Font("Arial", 15)
        t.Rect = New System.Drawing.RectangleF(0, 0, rect.Width * 0.96F, 34)
        t.BorderWidth = 0
        t.BackColor = Color.Transparent
        t.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        t.VertAlignment = DevExpress.Utils.VertAlignment.Center

        e.Graph.DrawBrick(t)

        Dim imageBrick As DevExpress.XtraPrinting.ImageBrick = e.Graph.DrawImage(mapImage, New System.Drawing.RectangleF(0, 30, rect.Width * 0.96F, (rect.Height * 0.96F) - 34))
        imageBrick.BorderWidth = 0
        ' Squeeze shrinks a larger image proportionally to fit and leaves a smaller one at its own
        ' size.
        imageBrick.SizeMode = ImageSizeMode.Squeeze
    End Sub

End Class
