' Builds a printable report of the network analysis simulation and opens it in a ribbon preview
' when the button is clicked. The handler first activates every tab of frmAnalisisRedSimulacion,
' then fetches the controls hosted in those tabs by caption. It appends links to one CompositeLink
' in reading order: spacers, labels, charts, grids and finally a map image. Spacing, page breaks,
' the cover date, the logo and the map drawing come from CreateDetailArea handlers in
' ImpresionEventos, and the map bitmap reaches its handler through the shared
' ImpresionEventos.myimage field. The printing system is disposed after the preview dialog
' returns.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports DevExpress.XtraPrintingLinks
Imports System.Drawing.Imaging
Imports System.IO
Public Class UserC_MenuImpresionSimulacion
    Public logo As String

    ''' <summary>
    ''' The order of the Links.Add calls is the order of the printed output, so moving a call moves
    ''' that block in the report.
    ''' </summary>
    Private Sub bGenerarMenu_Click(sender As Object, e As EventArgs) Handles bGenerarMenu.Click

        ' Each tab is activated in turn, with pending window messages processed after every
        ' activation, before the lookups below read from the hosted controls.
        For I As Integer = 0 To frmAnalisisRedSimulacion.TabbedView.Documents.Count - 1
            frmAnalisisRedSimulacion.TabbedView.Controller.Activate(frmAnalisisRedSimulacion.TabbedView.Documents(I))
            Application.DoEvents()
        Next


        ' Each lookup matches a tab by its caption text, so these strings must stay identical to
        ' the captions used when the tabs were created.
        Dim UserC_gridTasas_Impresion As UserC_gridTasas = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Geotipos")
        Dim UserC_GraficoEficienciaPV As UserC_GraficoEficienciaPV = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Gr.Eficiencia PV")
        Dim UserC_GraficoMSNS As UserC_GraficoMSNS = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Market Share/Network Share")
        Dim UserC_gridEficienciaPV As UserC_GridEficienciaPVSimulacion = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Eficiencia PV")
        Dim UserC_MapaEficiencia As UserC_MapaEficienciaSimulacion = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Mapa")
        Dim UserC_gridMSNS As UserC_gridMSNS = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Grid Market Share/Network Share")
        Dim UserC_gridCoberturas As UserC_gridCoberturas = DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Grid Coberturas")

        ' The composite link gets its own PrintingSystem, which is disposed explicitly once the
        ' preview is closed.
        Dim composite_link As New CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())

        ' Reusable spacer links: a inserts a page break, l2 a single blank line and l1 a double
        ' one. Adding the same instance several times repeats its output at each position.
        Dim a As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        Dim l2 As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        Dim l1 As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        Dim l As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()

        AddHandler a.CreateDetailArea, AddressOf ImpresionEventos.insertPageBreak
        AddHandler l2.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLinea
        AddHandler l1.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLineaDoble

        ' Four double blank lines in a row push the cover title down the first page.
        composite_link.Links.Add(l1)

        composite_link.Links.Add(l1)
        composite_link.Links.Add(l1)

        composite_link.Links.Add(l1)

        ' The cover title is kept in a variable because the page footer repeats it.
        Dim etiAnalisisActual As String = "Análisis actual de la red"
        ' Text blocks are built as components by PrintBase.imprimeLabel and wrapped in a
        ' PrintableComponentLink so they can take part in the composite document.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint(etiAnalisisActual, New System.Drawing.Font("Arial", 50), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l1)
        composite_link.Links.Add(l1)

        Dim l12 As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        ' The cover date is drawn by the portadaFecha handler rather than by a label link.
        AddHandler l12.CreateDetailArea, AddressOf ImpresionEventos.portadaFecha
        composite_link.Links.Add(l12)
        composite_link.Links.Add(l1)
        composite_link.Links.Add(l1)

        Dim l3 As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        ' The logo is drawn by the getLogo handler as the last block of the cover.
        AddHandler l3.CreateDetailArea, AddressOf ImpresionEventos.getLogo
        composite_link.Links.Add(l3)

        ' This page break closes the cover, and the study data page follows.
        composite_link.Links.Add(a)
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Datos del estudio", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)


        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha: " & Now.ToShortDateString, New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Marca: " & UserInfo.nombreMarca, New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Red: " & UserInfo.Red & " " & UserInfo.RedName, New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Selección Geográfica: " & frmSeleccionRedSimulacion.strFiltro, New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        ' Both sales bounds are stored as yyyyMMdd text that may be wrapped in single quotes, so
        ' the quotes are stripped before parsing. A value in any other shape makes ParseExact
        ' throw FormatException, and the report is not built. Concatenating the resulting Date
        ' converts it with the current culture, and a midnight value prints without a time part.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha de Ventas: " & CDate(DateTime.ParseExact(frmSeleccionRedSimulacion.strDesdeVentas.Replace("'", ""), "yyyyMMdd", Nothing)) & " - " & CDate(DateTime.ParseExact(frmSeleccionRedSimulacion.strHastaVentas.Replace("'", ""), "yyyyMMdd", Nothing)), New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Nº Ventas en el Periodo: ", New System.Drawing.Font("Arial", 12), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(a)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Tasas de Venta por Geotipos", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})
        composite_link.Links.Add(l2)

        ' For the geotypes section the chart is taken from the named chartGeotipos member, while
        ' the grid is taken by position from Controls.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridTasas_Impresion.chartGeotipos})
        composite_link.Links.Add(a)

        ' This depends on the grid being at index 1 of the control's children, so reordering the
        ' designer's controls changes what gets printed.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridTasas_Impresion.Controls(1)})
        composite_link.Links.Add(a)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia Punto de Venta", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})
        ' In each chart or grid section the first child is always printed, and the second only
        ' when it exists. A control with no children would make Controls(0) throw.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_GraficoEficienciaPV.Controls(0)})
        If UserC_GraficoEficienciaPV.Controls.Count > 1 Then
            composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_GraficoEficienciaPV.Controls(1)})
        End If
        composite_link.Links.Add(a)


        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Gráfico Market Share/Network Share", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})

        ' Same pattern as above: the first child of the Market Share/Network Share chart control
        ' is always added, and the second only if present.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_GraficoMSNS.Controls(0)})
        If UserC_GraficoMSNS.Controls.Count > 1 Then
            composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_GraficoMSNS.Controls(1)})
        End If
        composite_link.Links.Add(a)
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Grid Market Share/Network Share", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})

        ' The grid version of Market Share/Network Share follows the same one-or-two-children
        ' rule.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridMSNS.Controls(0)})
        If UserC_gridMSNS.Controls.Count > 1 Then
            composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridMSNS.Controls(1)})
        End If

        composite_link.Links.Add(a)
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Coberturas por distancia", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})

        ' The coverage grid sections follow the same one-or-two-children rule.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridCoberturas.Controls(0)})
        If UserC_gridCoberturas.Controls.Count > 1 Then
            composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridCoberturas.Controls(1)})
        End If

        composite_link.Links.Add(a)

        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia de los Puntos de Venta", New System.Drawing.Font("Arial", 15), Drawing.Color.Transparent, Drawing.Color.Black))})

        ' The point-of-sale efficiency grid follows the same one-or-two-children rule.
        composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridEficienciaPV.Controls(0)})
        If UserC_gridEficienciaPV.Controls.Count > 1 Then
            composite_link.Links.Add(New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = UserC_gridEficienciaPV.Controls(1)})
        End If

        composite_link.Links.Add(a)

        'MAPA
        composite_link.Links.Add(a)


        ' The map is exported to PNG in memory because it cannot be added as a printable component
        ' like the charts and grids.
        Dim memStream As New MemoryStream
        UserC_MapaEficiencia.MapCtrl.ExportToImage(memStream, System.Drawing.Imaging.ImageFormat.Png)
        ' The stream is rewound because ExportToImage leaves the position at the end, and
        ' FromStream must read from the start.
        memStream.Position = 0
        ' The previous report's bitmap is released before the shared field is overwritten, so
        ' repeated clicks do not accumulate GDI+ images.
        If ImpresionEventos.myimage IsNot Nothing Then ImpresionEventos.myimage.Dispose()
        ' An image loaded with FromStream depends on its stream staying open. Copying it into a
        ' new Bitmap lets both the loaded image and the stream be disposed right away.
        Using imagenMapa As Image = Image.FromStream(memStream)
            ImpresionEventos.myimage = New Bitmap(imagenMapa)
        End Using
        memStream.Dispose()

        Dim l13 As DevExpress.XtraPrinting.Link = New DevExpress.XtraPrinting.Link()
        ' The map drawing runs when the preview renders the document, so ImpresionEventos.myimage
        ' must already hold the new bitmap by then, as it does here.
        AddHandler l13.CreateDetailArea, AddressOf ImpresionEventos.mapaEficiencia
        composite_link.Links.Add(l13)


        ' Despite its name this is a footer area, passed as the footer argument below with Nothing
        ' for the header. Its three entries fill the left, center and right footer sections.
        Dim myHeader As New DevExpress.XtraPrinting.PageFooterArea()
        myHeader.Content.Add(etiAnalisisActual & " - " & UserInfo.nombreMarca)
        myHeader.Content.Add("Generado por SIMMIX®")
        myHeader.Content.Add(Now.ToShortDateString())
        composite_link.PageHeaderFooter = New DevExpress.XtraPrinting.PageHeaderFooter(Nothing, myHeader)


        ' The preview dialog is modal, so the disposals below run only after the user closes it.
        composite_link.ShowRibbonPreviewDialog(frmAnalisisRedSimulacion.LookAndFeel)
        composite_link.PrintingSystem.Dispose()
        composite_link.Dispose()

    End Sub

End Class
