' Holds handlers for a printing link's area-creation events, and each handler draws one block of a
' report: a page break, blank spacers, a titled efficiency map, a brand logo or the current date.
' Each handler reads the usable page rectangle from the sender, taken as a Link, and draws from
' the top of the area it is given. mapaEficiencia draws whatever image the module-level myimage
' holds when the document is created. getLogo first fetches the brand's icon into a temp folder.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Shape
Imports ZENVORIO.Declaraciones
Imports PELRAVEL_Base.JsonHelper
Imports DevExpress.XtraCharts.Printing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Printing
Imports PELRAVEL_Base
Imports PELRAVEL.Mapas

Module ImpresionEventos

    ''' <summary>
    ''' Holds the image that mapaEficiencia draws; it must be assigned before the link creates its
    ''' document.
    ''' </summary>
    Public myimage As Object
    ''' <summary>
    ''' Inserts a break at the start of the area, so the content that follows begins on a new page.
    ''' </summary>
    Public Sub insertPageBreak(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        e.Graph.PrintingSystem.InsertPageBreak(0)
    End Sub
    ''' <summary>
    ''' Draws an empty, borderless, transparent brick 20 high across the full page width, used as
    ''' vertical space between areas.
    ''' </summary>
    Public Sub insertSaltoLinea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim PageRectangle As RectangleF = TryCast(sender, Link).PrintingSystem.PageSettings.UsablePageRect
        Dim brick As TextBrick = New TextBrick()
        brick.Text = ""
        brick.Font = New Font("Arial", 8)
        brick.Rect = New RectangleF(0, 0, PageRectangle.Width, 20)
        brick.BorderWidth = 0
        brick.BackColor = Color.Transparent
        brick.HorzAlignment = DevExpress.Utils.HorzAlignment.Center
        brick.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(brick)
    End Sub
    ''' <summary>
    ''' The same kind of spacer, but 40 high and 96% of the page width.
    ''' </summary>
    Public Sub insertSaltoLineaDoble(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim PageRectangle As RectangleF = TryCast(sender, Link).PrintingSystem.PageSettings.UsablePageRect
        Dim brick As TextBrick = New TextBrick()
        brick.Text = ""
        brick.Font = New Font("Arial", 16)
        brick.Rect = New RectangleF(0, 0, PageRectangle.Width * 0.96, 40)
        brick.BorderWidth = 0
        brick.BackColor = Color.Transparent
        brick.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        brick.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(brick)
    End Sub
    Public Sub mapaEficiencia(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim PageRectangle As RectangleF = TryCast(sender, Link).PrintingSystem.PageSettings.UsablePageRect
        Dim brick As TextBrick = New TextBrick()
        ' The title box is 25 + 9 = 34 high, which is the offset at which the map below starts.
        brick.Text = "Mapa de eficiencia"
        brick.Font = New Font("Arial", 15)
        brick.Rect = New RectangleF(0, 0, PageRectangle.Width * 0.96, 25 + 9)
        brick.BorderWidth = 0
        brick.BackColor = Color.Transparent
        brick.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        brick.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(brick)
        Dim myObj As ImageBrick

        ' The map starts at y 34, under the 34-high title. Its height leaves room for that title:
        ' with a usable height of 1000 it is 1000 * 0.96 - 34 = 926.
        myObj = e.Graph.DrawImage(myimage, New RectangleF(0, 34, PageRectangle.Width * 0.96, PageRectangle.Height * 0.96 - 34))

        myObj.BorderWidth = 0
        ' ZoomImage scales the map to fit the box while keeping its aspect ratio.
        myObj.SizeMode = ImageSizeMode.ZoomImage
    End Sub
    Public Sub getLogo(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim PageRectangle As RectangleF = TryCast(sender, Link).PrintingSystem.PageSettings.UsablePageRect

        ' PathTemp is shared state and is overwritten on every logo draw.
        ' Built with the system's separator: Image.FromFile below takes no backslash path under Mono.
        PathTemp = IO.Path.Combine(Application.StartupPath, "PELRAVEL", "SIMMIX", UserInfo.Product, "temp") & IO.Path.DirectorySeparatorChar
        If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
            My.Computer.FileSystem.CreateDirectory(PathTemp)
        End If

        Dim sfname = PathTemp + UserInfo.nombreMarca + ".png"
        ' Image.FromFile below reads sfname, so the icon file has to exist once this call returns.
        Funciones.DescargaIcono(
                            "D:\inetpub\web\SIMMIX\Iconos\ICONOS ORIGINALES\" & UserInfo.nombreMarca & ".png",
                            sfname)


        Dim myimg As System.Drawing.Image
        ' Copying into a new Bitmap and then disposing the loaded image releases the file, so the
        ' next logo draw can overwrite it.
        Using imgArchivo = System.Drawing.Image.FromFile(sfname)
            myimg = New System.Drawing.Bitmap(imgArchivo)
        End Using
        ' The x offset centres the box: a page 800 wide gives (800 - 500) / 2 = 150.
        ' The box is a fixed 500 x 200, and Squeeze shrinks larger images
        ' to fit it.
        Dim myLogo As ImageBrick = e.Graph.DrawImage(myimg, New RectangleF((PageRectangle.Width - 500) / 2,
                                                                           0,
                                                                           500, 200))
        myLogo.BorderWidth = 0
        myLogo.SizeMode = ImageSizeMode.Squeeze
    End Sub
    ''' <summary>
    ''' Draws today's date in the culture's short format, in gray, in a 200-wide box that is
    ''' centred: a page 800 wide places it at x = (800 - 200) / 2 = 300.
    ''' </summary>
    Public Sub portadaFecha(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim PageRectangle As RectangleF = TryCast(sender, Link).PrintingSystem.PageSettings.UsablePageRect
        Dim brick As TextBrick = New TextBrick()
        brick.Text = Now().ToShortDateString
        brick.Font = New Font("Arial", 25)
        brick.Rect = New RectangleF((PageRectangle.Width - 200) / 2, 0, 200, 34)
        brick.ForeColor = Color.Gray
        brick.BorderWidth = 0
        brick.BackColor = Color.Transparent
        brick.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        brick.VertAlignment = DevExpress.Utils.VertAlignment.Center

        e.Graph.DrawBrick(brick)
    End Sub

End Module
