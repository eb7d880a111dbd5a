' Builds a printable report from the analysis windows open in the selected analysis form and shows
' it in a DevExpress ribbon print preview. On load, the control reads the shared selection state
' in frmSeleccionRedSimulacion. From it, the control picks the source form, hides or disables
' options the chosen operation cannot print, and wires the generate button to one of two report
' builders. Each builder activates every tabbed document and finds the user controls by tab
' caption. It then appends the cover, the study data and every checked section that was found to a
' CompositeLink, in page order. The CheckedChanged handlers keep each parent box and its full and
' selection child boxes in step, and the tsTodo switch sets or clears every parent at once.
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports ZENVORIO.ImpresionEventos
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

Public Class UserC_MenuImpresion
    Public logo As String
    ''' <summary>
    ''' Untyped, so it holds whichever analysis form Load picks, and TabbedView and LookAndFeel are
    ''' bound late at run time. Both report builders read it, so it must be set by Load before the
    ''' button is clicked.
    ''' </summary>
    Public frm

    ''' <summary>
    ''' Fixes frm and the button handler from rgOperacion and metodoSwitch as they stand at load.
    ''' The report builders read rgOperacion again when they run.
    ''' </summary>
    Private Sub UserC_MenuImpresion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Switching tsTodo on checks every parent box, and each parent then checks its children,
        ' so every section starts selected. The branches below run afterwards, so the boxes they
        ' uncheck stay unchecked.
        Me.tsTodo.IsOn = True

        'Desactivo las opciones de selección cuando la selección coincide con las regiones de referencia.
        ' - Grid de Coberturas(selección)
        ' - Grid MSNS(selección)
        ' - Grid Eficiencia(selección)
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 2 Then
            ' The test drops the first four characters of strFiltro, turns ",'" into ", ", and
            ' strips quotes and dots. For example, a remainder of 'R1','R2' becomes R1, R2, which
            ' is compared with regionesDefectoMarca. Substring(4) needs strFiltro to be at least
            ' four characters long or it throws. On a match the selection variants are disabled,
            ' except for the comparative operation, index 2.
            Me.cGridEficiencia2.Enabled = False
            Me.cMarket2.Enabled = False
            Me.cGridMarket2.Enabled = False
            Me.cGridCoberturas2.Enabled = False
        End If

        'Ocultamos los controles que no tengan datos
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            ' Index 0: the source form depends only on metodoSwitch, and every option stays
            ' visible.
            If frmSeleccionRedSimulacion.metodoSwitch.IsOn Then
                Me.frm = frmAnalisisRedCuota
            Else
                Me.frm = frmAnalisisRed
            End If
        ElseIf frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Then
            ' Index 1: the Market Share/Network Share chart and grid options are hidden. Both
            ' builders also skip those two sections whenever the index is 1, whatever the boxes
            ' show.
            Me.imgMSNS.Visible = False
            Me.lMarket.Visible = False
            Me.cMarket.Visible = False
            Me.cMarket1.Visible = False
            Me.cMarket2.Visible = False

            Me.imgGridMSNS.Visible = False
            Me.lGridMarket.Visible = False
            Me.cGridMarket.Visible = False
            Me.cGridMarket1.Visible = False
            Me.cGridMarket2.Visible = False
            If frmSeleccionRedSimulacion.metodoSwitch.IsOn Then
                Me.frm = frmAnalisisRedSimulacionCuota
            Else
                Me.frm = frmAnalisisRedSimulacion
            End If
        ElseIf frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
            ' Index 2: the geotipos and map options are hidden and also unchecked. The builders
            ' test Checked rather than Visible, so hiding alone would still print them after
            ' tsTodo checked them.
            Me.lGeotipos.Visible = False
            Me.cGeotipos.Visible = False
            Me.cGeotipos.Checked = False
            Me.cGeotipos1.Visible = False
            Me.cGeotipos1.Checked = False
            Me.cGeotipos2.Visible = False
            Me.cGeotipos2.Checked = False

            Me.lMapa.Visible = False
            Me.cMapa.Visible = False
            Me.cMapa.Checked = False
            ' The comparative form is used for index 2 whether metodoSwitch is on or off.
            Me.frm = frmAnalisisRedComparativa
        End If

        ' The handler is attached here rather than with Handles. The button therefore runs the
        ' quota builder or the plain builder according to metodoSwitch at load time.
        If frmSeleccionRedSimulacion.metodoSwitch.IsOn Then
            AddHandler bGenerarMenu.Click, AddressOf Me.bGenerarMenuCuotas_Click
        Else
            AddHandler bGenerarMenu.Click, AddressOf Me.bGenerarMenu_Click
        End If
    End Sub

    ''' <summary>
    ''' Assembles the report: a cover page, a study data page, then each checked section whose
    ''' source control was found, each starting with a page break, and finally the footer and the
    ''' preview. A section is skipped without notice when its box is off or its lookup returned
    ''' Nothing.
    ''' </summary>
    Private Sub bGenerarMenu_Click(sender As Object, e As EventArgs)
        'Con la forma inactiva el método GetControlFromTabbedView sólo funciona si la ventana está activa (bug en DevExpress)
        'tengo que activar cada ventana
        For i = 0 To frm.TabbedView.Documents.Count - 1
            ' DoEvents lets each activation be processed before the next document is activated.
            ' After the loop, the last document is left active.
            frm.TabbedView.Controller.Activate(frm.TabbedView.Documents.Item(i))
            Application.DoEvents()
        Next

        ' Every control is found by its tab caption, so renaming a tab in the source form makes
        ' the matching section disappear from the report.
        Dim geo = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Geotipos")
        Dim eficienciaPV As UserC_GraficoEficienciaPV = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Gr.Eficiencia PV")
        Dim MSNS As UserC_GraficoMSNS = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Market Share/Network Share")
        ' Declared without a type, these two are Object, and their members (Controls, MapCtrl) are
        ' bound late.
        Dim EficienciaPVTile, mapaEficienciaCtrl
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            EficienciaPVTile = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Eficiencia PV")
        Else
            EficienciaPVTile = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Eficiencia PV")
        End If
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            ' TryCast gives Nothing when the map tab holds a different control type, and the map
            ' section is then skipped. Index 0 expects UserC_MapaEficiencia; every other index
            ' expects UserC_MapaEficienciaSimulacion.
            mapaEficienciaCtrl = TryCast(DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Mapa"), UserC_MapaEficiencia)
        Else
            mapaEficienciaCtrl = TryCast(DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Mapa"), UserC_MapaEficienciaSimulacion)
        End If
        Dim gridMSNS As UserC_gridMSNS = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Grid Market Share/Network Share")
        Dim gridCoberturas As UserC_gridCoberturas = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Grid Coberturas Total Mercado")

        ' A new PrintingSystem is created on each click. The links are rendered in the order they
        ' are added to composite.Links.
        Dim composite As New DevExpress.XtraPrintingLinks.CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())

        ' Each spacing link is wired to one ImpresionEventos CreateDetailArea handler and is then
        ' reused. The same instance is added many times, and it is rendered at each place it
        ' occurs.
        Dim pb As New Link
        Dim salto As New Link
        Dim saltoDoble As New Link
        AddHandler pb.CreateDetailArea, AddressOf ImpresionEventos.insertPageBreak
        AddHandler salto.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLinea
        AddHandler saltoDoble.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLineaDoble

        'Márgenes del documento
        composite.EnablePageDialog = True
        ' EnablePageDialog lets the user change page settings from the preview. These margins
        ' apply to every page, including the cover.
        With composite.Margins
            .Left = 50
            .Right = 50
            .Top = 50
            .Bottom = 50
        End With

        'Agrandamos el tamaño del gráfico de geotipos poder mostrar su leyenda.
        Dim tamanoUsable = composite.PrintingSystem.PageSettings.UsablePageSize
        ' UsablePageSize is read before Landscape is set, so it describes the portrait page. In
        ' landscape the page's Height becomes the printable width, so the chart width takes Height
        ' there and Width + 100 in portrait, at 400 high in both cases. The on-screen chart keeps
        ' this size after the preview closes.
        If CBApaisado.Checked Then
            composite.Landscape = True
            If geo IsNot Nothing Then
                geo.chartGeotipos.Size = New Size(tamanoUsable.Height, 400)
            End If
        Else
            composite.Landscape = False
            If geo IsNot Nothing Then
                geo.chartGeotipos.Size = New Size(tamanoUsable.Width + 100, 400)
            End If
        End If

        'Salto de linea
        composite.Links.Add(saltoDoble)
        ' Three double line breaks push the title down the cover page.
        composite.Links.Add(saltoDoble)
        composite.Links.Add(saltoDoble)

        'Portada
        Dim nombreMenu As String = "Análisis actual de la red"

        ' The cover title is set at 50 pt. nombreMenu also feeds the footer, so changing it
        ' changes both.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint(nombreMenu, New Font("Arial", 50), Color.Transparent, Color.Black))})

        composite.Links.Add(saltoDoble)

        '* * * Portada * * * 
        Dim fecha As New Link
        ' The date and logo links are drawn by their ImpresionEventos handlers. The page break
        ' after the logo ends the cover.
        AddHandler fecha.CreateDetailArea, AddressOf ImpresionEventos.portadaFecha
        composite.Links.Add(fecha)
        composite.Links.Add(saltoDoble)

        Dim logos As New Link
        AddHandler logos.CreateDetailArea, AddressOf ImpresionEventos.getLogo
        composite.Links.Add(logos)
        '** * Portada * * * 

        composite.Links.Add(pb)

        '* * * Datos del estudio * * *
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Datos del estudio", New Font("Arial", 15), Color.Transparent, Color.Black))})
        ' Each study-data line is a label link followed by a single line break.
        composite.Links.Add(salto)

        ' ToShortDateString follows the current culture, so the printed date format depends on the
        ' machine's settings.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha generación: " + Now.ToShortDateString, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Marca: " + UserInfo.nombreMarca, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        ' & turns EditValue into text, and a Nothing value prints as an empty network name.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Red: " & frmSeleccionRedSimulacion.cmbRedes.EditValue, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        ' regionesDefectoMarca is printed as stored. strFiltro is printed raw below, without the
        ' cleanup Load applies before comparing the two.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Selección Geográfica de referencia: " + frmSeleccionRedSimulacion.regionesDefectoMarca, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Selección Geográfica estudio: " + frmSeleccionRedSimulacion.strFiltro, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        ' The period bounds are stored inside quotes. After the quotes are removed, each must be
        ' exactly eight digits in year, month, day order, or ParseExact throws and no preview
        ' appears. Passing Nothing as the provider means the current culture is used.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha de Matriculaciones: " + Date.ParseExact(frmSeleccionRedSimulacion.strDesdeCalculos.Replace("'", ""), "yyyyMMdd", Nothing) + " - " + Date.ParseExact(frmSeleccionRedSimulacion.strHastaCalculos.Replace("'", ""), "yyyyMMdd", Nothing), New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha de Ventas: " + Date.ParseExact(frmSeleccionRedSimulacion.strDesdeVentas.Replace("'", ""), "yyyyMMdd", Nothing) + " - " + Date.ParseExact(frmSeleccionRedSimulacion.strHastaVentas.Replace("'", ""), "yyyyMMdd", Nothing), New Font("Arial", 12), Color.Transparent, Color.Black))})

        composite.Links.Add(salto)

        '* * * Datos del estudio * * *

        'Market Share/Network Share
        If cMarket.Checked AndAlso Not MSNS Is Nothing And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            ' And binds tighter than AndAlso, so the test reads cMarket.Checked AndAlso (MSNS
            ' found And index not 1). Once the box is checked, both right-hand tests are
            ' evaluated.
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Gráfico Market Share/Network Share", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' The full chart is taken by name from the first panel. A missing name gives Nothing
            ' as the link component, and a control of another type makes CType throw.
            If cMarket1.Checked Then
                'Market Share/Network Share (Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(MSNS.SplitContainerControl1.Panel1.Controls("ChartControl_Completo"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If

            ' The selection chart is added only when the split container holds more than one
            ' control.
            If cMarket2.Checked AndAlso MSNS.SplitContainerControl1.Controls.Count > 1 Then
                'Market Share/Network Share (Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(MSNS.SplitContainerControl1.Panel2.Controls("ChartControl_Seleccion"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Grid Market Share/Network Share
        If cGridMarket.Checked AndAlso Not gridMSNS Is Nothing And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Grid Market Share/Network Share", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' The grid section mirrors the chart section: the full grid comes from Panel1 and the
            ' selection grid from Panel2, each looked up by control name.
            If cGridMarket1.Checked Then
                'Market Share/Network Share (Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridMSNS.SplitContainerControl1.Panel1.Controls("grdMSNSCompleto"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

            ' As with the chart, the selection grid requires more than one control in the split
            ' container.
            If cGridMarket2.Checked AndAlso gridMSNS.SplitContainerControl1.Controls.Count > 1 Then
                'Market Share/Network Share (Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridMSNS.SplitContainerControl1.Panel2.Controls("grdMSNSSeleccion"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Grid Coberturas
        If cGridCoberturas.Checked AndAlso Not gridCoberturas Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Coberturas por distancia", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' The full coverage grid is followed by a page break rather than a line break, so the
            ' selection grid starts on its own page.
            If cGridCoberturas1.Checked Then
                'Grid Coberturas(Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridCoberturas.SplitContainerControl1.Panel1.Controls("gridControlCompleto"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(pb)
            End If

            If cGridCoberturas2.Checked AndAlso gridCoberturas.SplitContainerControl1.Controls.Count > 1 Then
                'Grid Coberturas(Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridCoberturas.SplitContainerControl1.Panel2.Controls("gridControlSeleccion"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Eficiencia PV
        If cEficiencia.Checked AndAlso Not EficienciaPVTile Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia de los Puntos de Venta", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' The point-of-sale grid always prints in this section. Index 0 then adds the
            ' concession grid under its own heading, and every other index adds the simulation
            ' grid instead.
            composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grcEficienciaPV"), DevExpress.XtraGrid.GridControl)})
            composite.Links.Add(salto)

            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 0 Then

                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grdEficienciaPVSimulacion"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(salto)
            Else

                composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia de las Concesiones", New Font("Arial", 15), Color.Transparent, Color.Black))})
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grcEficienciaConcesion"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(salto)

            End If

        End If

        'Grid Eficiencia PV
        If cGridEficiencia.Checked AndAlso Not eficienciaPV Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia Punto de Venta", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' Both items in this section are chart controls taken directly from
            ' eficienciaPV.Controls by name.
            If cGridEficiencia1.Checked Then
                'Grid Eficiencia PV(Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(eficienciaPV.Controls("ChartControl_Completo"), DevExpress.XtraCharts.ChartControl)})
                composite.Links.Add(salto)
            End If

            ' The selection chart needs more than one child control on eficienciaPV.
            If cGridEficiencia2.Checked AndAlso eficienciaPV.Controls.Count > 1 Then
                'Grid Eficiencia PV(Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(eficienciaPV.Controls("ChartControl_Seleccion"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If
        End If

        'Mapa
        If cMapa.Checked And Not mapaEficienciaCtrl Is Nothing Then
            composite.Links.Add(pb)
            ' The map is exported to PNG in memory and copied into a new Bitmap. An image read
            ' with Image.FromStream needs its stream for its whole life, and the copy lets the
            ' stream and the source image be disposed here.
            Dim ms As New IO.MemoryStream()
            mapaEficienciaCtrl.MapCtrl.ExportToImage(ms, Imaging.ImageFormat.Png)
            ms.Position = 0
            Using img = Image.FromStream(ms)
                ' The bitmap is left in the shared ImpresionEventos.myimage field before the
                ' mapaEficiencia link is added. Being a single shared field, it holds one map
                ' image, and the next export replaces it.
                ImpresionEventos.myimage = New Bitmap(img)
            End Using
            ms.Dispose()
            Dim mapa As New Link
            AddHandler mapa.CreateDetailArea, AddressOf ImpresionEventos.mapaEficiencia
            composite.Links.Add(mapa)

        End If

        'Geotipos
        If cGeotipos.Checked AndAlso Not geo Is Nothing Then
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Tasas de Venta por Geotipos", New Font("Arial", 15), Color.Transparent, Color.Black))})

            ' Chart and table print independently. While cGeotipos is on, its CheckedChanged
            ' handlers keep at least one of the two checked.
            If cGeotipos1.Checked Then
                'Grafico
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(geo.Controls.Item("chartGeotipos"), DevExpress.XtraCharts.ChartControl)})
                composite.Links.Add(salto)
            End If

            If cGeotipos2.Checked Then
                'Tabla
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(geo.Controls.Item("grdGeoTipos"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(salto)
            End If
        End If

        'Footer
        Dim pageFooterArea1 As New PageFooterArea()
        ' The footer holds three cells: title and brand, a fixed credit line, and the generation
        ' date. Nothing is passed for the page header.
        pageFooterArea1.Content.Add(nombreMenu + " - " + UserInfo.nombreMarca)
        pageFooterArea1.Content.Add("Generado por SIMMIX®")
        pageFooterArea1.Content.Add(Now.ToShortDateString)

        ' Pass this repository to a document via a link.
        composite.PageHeaderFooter = New PageHeaderFooter(Nothing, pageFooterArea1)

        ' The preview takes the source form's look and feel. The printing system and the composite
        ' link are disposed once the preview call returns.
        composite.ShowRibbonPreviewDialog(frm.LookAndFeel)
        composite.PrintingSystem.Dispose()
        composite.Dispose()


    End Sub

    ''' <summary>
    ''' Builds the same report as bGenerarMenu_Click without the geotipos section and without the
    ''' chart resize. Each step is repeated in both methods, so a change to a shared section has to
    ''' be made in both.
    ''' </summary>
    Private Sub bGenerarMenuCuotas_Click(sender As Object, e As EventArgs)
        'Activamos cada ventana para poder obtener sus controles
        For i = 0 To frm.TabbedView.Documents.Count - 1
            ' The tabs are activated the same way as in the plain builder, so that the caption
            ' lookups below can reach their controls.
            frm.TabbedView.Controller.Activate(frm.TabbedView.Documents.Item(i))
            Application.DoEvents()
        Next

        Dim eficienciaPV As UserC_GraficoEficienciaPV = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Gr.Eficiencia PV")
        Dim MSNS As UserC_GraficoMSNS = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Market Share/Network Share")
        Dim EficienciaPVTile, mapaEficienciaCtrl
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            EficienciaPVTile = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Eficiencia PV")
        Else
            EficienciaPVTile = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Eficiencia PV")
        End If
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            ' As in the plain builder, TryCast returns Nothing for an unexpected map control type,
            ' and the map section is then left out.
            mapaEficienciaCtrl = TryCast(DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Mapa"), UserC_MapaEficiencia)
        Else
            mapaEficienciaCtrl = TryCast(DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Mapa"), UserC_MapaEficienciaSimulacion)
        End If
        Dim gridMSNS As UserC_gridMSNS = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Grid Market Share/Network Share")
        Dim gridCoberturas As UserC_gridCoberturas = DocManagerBase.getUserControlFromTabbedView(frm.TabbedView, "Grid Coberturas Total Mercado")

        ' A fresh PrintingSystem per click; links render in the order they are added.
        Dim composite As New DevExpress.XtraPrintingLinks.CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())

        Dim pb As New Link
        Dim salto As New Link
        Dim saltoDoble As New Link
        AddHandler pb.CreateDetailArea, AddressOf ImpresionEventos.insertPageBreak
        AddHandler salto.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLinea
        AddHandler saltoDoble.CreateDetailArea, AddressOf ImpresionEventos.insertSaltoLineaDoble

        'Márgenes del documento
        composite.EnablePageDialog = True
        ' CBApaisado is not read in this builder, so the page keeps the PrintingSystem's default
        ' orientation.
        With composite.Margins
            .Left = 50
            .Right = 50
            .Top = 50
            .Bottom = 50
        End With

        Dim tamanoUsable = composite.PrintingSystem.PageSettings.UsablePageSize

        'Salto de linea
        composite.Links.Add(saltoDoble)
        composite.Links.Add(saltoDoble)
        composite.Links.Add(saltoDoble)

        'Portada
        Dim nombreMenu As String = "Análisis actual de la red"

        ' The cover and study data pages are identical to those of the plain builder, including
        ' the title in nombreMenu.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint(nombreMenu, New Font("Arial", 50), Color.Transparent, Color.Black))})

        composite.Links.Add(saltoDoble)

        '* * * Portada * * * 
        Dim fecha As New Link
        AddHandler fecha.CreateDetailArea, AddressOf ImpresionEventos.portadaFecha
        composite.Links.Add(fecha)
        composite.Links.Add(saltoDoble)

        Dim logos As New Link
        AddHandler logos.CreateDetailArea, AddressOf ImpresionEventos.getLogo
        composite.Links.Add(logos)
        '** * Portada * * * 

        composite.Links.Add(pb)

        '* * * Datos del estudio * * *
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Datos del estudio", New Font("Arial", 15), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha generación: " + Now.ToShortDateString, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Marca: " + UserInfo.nombreMarca, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Red: " & frmSeleccionRedSimulacion.cmbRedes.EditValue, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Selección Geográfica de referencia: " + frmSeleccionRedSimulacion.regionesDefectoMarca, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Selección Geográfica estudio: " + frmSeleccionRedSimulacion.strFiltro, New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        ' Same quoted, eight-digit date requirement as in the plain builder; a malformed value
        ' throws before any preview is shown.
        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha de Matriculaciones: " + Date.ParseExact(frmSeleccionRedSimulacion.strDesdeCalculos.Replace("'", ""), "yyyyMMdd", Nothing) + " - " + Date.ParseExact(frmSeleccionRedSimulacion.strHastaCalculos.Replace("'", ""), "yyyyMMdd", Nothing), New Font("Arial", 12), Color.Transparent, Color.Black))})
        composite.Links.Add(salto)

        composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Fecha de Ventas: " + Date.ParseExact(frmSeleccionRedSimulacion.strDesdeVentas.Replace("'", ""), "yyyyMMdd", Nothing) + " - " + Date.ParseExact(frmSeleccionRedSimulacion.strHastaVentas.Replace("'", ""), "yyyyMMdd", Nothing), New Font("Arial", 12), Color.Transparent, Color.Black))})

        composite.Links.Add(salto)

        '* * * Datos del estudio * * *

        'Market Share/Network Share
        If cMarket.Checked AndAlso Not MSNS Is Nothing And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            ' Skipped for index 1, as in the plain builder. Because And binds tighter than
            ' AndAlso, the lookup and the index are both tested once cMarket is checked.
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Gráfico Market Share/Network Share", New Font("Arial", 15), Color.Transparent, Color.Black))})

            If cMarket1.Checked Then
                'Market Share/Network Share (Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(MSNS.SplitContainerControl1.Panel1.Controls("ChartControl_Completo"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If

            ' The selection chart is added only when the split container holds more than one
            ' control.
            If cMarket2.Checked AndAlso MSNS.SplitContainerControl1.Controls.Count > 1 Then
                'Market Share/Network Share (Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(MSNS.SplitContainerControl1.Panel2.Controls("ChartControl_Seleccion"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Grid Market Share/Network Share
        If cGridMarket.Checked AndAlso Not gridMSNS Is Nothing And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Grid Market Share/Network Share", New Font("Arial", 15), Color.Transparent, Color.Black))})

            If cGridMarket1.Checked Then
                'Market Share/Network Share (Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridMSNS.SplitContainerControl1.Panel1.Controls("grdMSNSCompleto"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

            ' The selection grid is added only when the split container holds more than one
            ' control.
            If cGridMarket2.Checked AndAlso gridMSNS.SplitContainerControl1.Controls.Count > 1 Then
                'Market Share/Network Share (Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridMSNS.SplitContainerControl1.Panel2.Controls("grdMSNSSeleccion"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Grid Coberturas
        If cGridCoberturas.Checked AndAlso Not gridCoberturas Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Coberturas por distancia", New Font("Arial", 15), Color.Transparent, Color.Black))})

            If cGridCoberturas1.Checked Then
                'Grid Coberturas(Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridCoberturas.SplitContainerControl1.Panel1.Controls("gridControlCompleto"), DevExpress.XtraGrid.GridControl)})
                ' The full grid is followed by a page break, so the selection grid starts a new
                ' page.
                composite.Links.Add(pb)
            End If

            If cGridCoberturas2.Checked AndAlso gridCoberturas.SplitContainerControl1.Controls.Count > 1 Then
                'Grid Coberturas(Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(gridCoberturas.SplitContainerControl1.Panel2.Controls("gridControlSeleccion"), DevExpress.XtraGrid.GridControl)})

                composite.Links.Add(salto)
            End If

        End If

        'Eficiencia PV
        If cEficiencia.Checked AndAlso Not EficienciaPVTile Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia de los Puntos de Venta", New Font("Arial", 15), Color.Transparent, Color.Black))})

            composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grcEficienciaPV"), DevExpress.XtraGrid.GridControl)})
            composite.Links.Add(salto)

            ' Index 0 adds the concession grid under a heading; other indices add the simulation
            ' grid.
            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 0 Then

                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grdEficienciaPVSimulacion"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(salto)
            Else

                composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia de las Concesiones", New Font("Arial", 15), Color.Transparent, Color.Black))})
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(EficienciaPVTile.Controls.Item("grcEficienciaConcesion"), DevExpress.XtraGrid.GridControl)})
                composite.Links.Add(salto)

            End If

        End If

        'Grid Eficiencia PV
        If cGridEficiencia.Checked AndAlso Not eficienciaPV Is Nothing Then
            'Imprimimos el salto de página.
            composite.Links.Add(pb)
            composite.Links.Add(New PrintableComponentLink() With {.Component = PrintBase.imprimeLabel(New LabelPrint("Eficiencia Punto de Venta", New Font("Arial", 15), Color.Transparent, Color.Black))})

            If cGridEficiencia1.Checked Then
                'Grid Eficiencia PV(Completo)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(eficienciaPV.Controls("ChartControl_Completo"), DevExpress.XtraCharts.ChartControl)})
                composite.Links.Add(salto)
            End If

            ' The selection chart needs more than one child control on eficienciaPV.
            If cGridEficiencia2.Checked AndAlso eficienciaPV.Controls.Count > 1 Then
                'Grid Eficiencia PV(Selección)
                composite.Links.Add(New PrintableComponentLink() With {.Component = CType(eficienciaPV.Controls("ChartControl_Seleccion"), DevExpress.XtraCharts.ChartControl)})

                composite.Links.Add(salto)
            End If
        End If

        'Mapa de eficiencias
        If cMapa.Checked And Not mapaEficienciaCtrl Is Nothing Then
            composite.Links.Add(pb)
            Dim ms As New IO.MemoryStream()
            ' The map is copied into a new Bitmap so the memory stream can be released, then left
            ' in the shared ImpresionEventos.myimage field.
            mapaEficienciaCtrl.MapCtrl.ExportToImage(ms, Imaging.ImageFormat.Png)
            ms.Position = 0
            Using img = Image.FromStream(ms)
                ImpresionEventos.myimage = New Bitmap(img)
            End Using
            ms.Dispose()
            Dim mapa As New Link
            AddHandler mapa.CreateDetailArea, AddressOf ImpresionEventos.mapaEficiencia
            composite.Links.Add(mapa)

        End If

        'Footer
        Dim pageFooterArea1 As New PageFooterArea()
        ' The footer and disposal steps match the plain builder.
        pageFooterArea1.Content.Add(nombreMenu + " - " + UserInfo.nombreMarca)
        pageFooterArea1.Content.Add("Generado por SIMMIX®")
        pageFooterArea1.Content.Add(Now.ToShortDateString)

        ' Pass this repository to a document via a link.
        composite.PageHeaderFooter = New PageHeaderFooter(Nothing, pageFooterArea1)

        composite.ShowRibbonPreviewDialog(frm.LookAndFeel)
        composite.PrintingSystem.Dispose()
        composite.Dispose()


    End Sub


    ''' <summary>
    ''' Parent handler. When the parent is checked and neither child is, both children are checked.
    ''' When exactly one child is already on, the first two tests only reassign the same value, so
    ''' the user's choice is kept. Unchecking the parent clears both children.
    ''' </summary>
    Private Sub cGeotipos_CheckedChanged(sender As Object, e As EventArgs) Handles cGeotipos.CheckedChanged
        If cGeotipos.Checked = True Then
            If cGeotipos1.Checked = False And cGeotipos2.Checked = True Then
                cGeotipos2.Checked = True
            End If

            If cGeotipos1.Checked = True And cGeotipos2.Checked = False Then
                cGeotipos1.Checked = True
            End If

            ' Example: the user checks cGeotipos with both children off. Setting cGeotipos1 raises
            ' its handler, which sets the already-checked parent again, then cGeotipos2 is set, so
            ' all three end checked.
            If cGeotipos1.Checked = False And cGeotipos2.Checked = False Then
                cGeotipos1.Checked = True
                cGeotipos2.Checked = True
            End If
        Else
            ' Clearing cGeotipos1 first leaves cGeotipos2 on, so that child's handler leaves the
            ' parent alone. Clearing cGeotipos2 then finds both children off.
            cGeotipos1.Checked = False
            cGeotipos2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking a child checks the parent. Unchecking it clears the parent only when the sibling is
    ''' also off, so the parent stays on while any child is on.
    ''' </summary>
    Private Sub cGeotipos1_CheckedChanged(sender As Object, e As EventArgs) Handles cGeotipos1.CheckedChanged
        If cGeotipos1.Checked Then
            cGeotipos.Checked = True
        Else
            If cGeotipos2.Checked = False Then
                cGeotipos.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors cGeotipos1_CheckedChanged with the roles of the two children swapped.
    ''' </summary>
    Private Sub cGeotipos2_CheckedChanged(sender As Object, e As EventArgs) Handles cGeotipos2.CheckedChanged
        If cGeotipos2.Checked Then
            cGeotipos.Checked = True
        Else
            If cGeotipos1.Checked = False Then
                cGeotipos.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same parent rules as cGeotipos_CheckedChanged, followed by a check on the selection child.
    ''' </summary>
    Private Sub cGridEficiencia_CheckedChanged(sender As Object, e As EventArgs) Handles cGridEficiencia.CheckedChanged

        If cGridEficiencia.Checked = True Then
            If cGridEficiencia1.Checked = False And cGridEficiencia2.Checked = True Then
                cGridEficiencia2.Checked = True
            End If

            If cGridEficiencia1.Checked = True And cGridEficiencia2.Checked = False Then
                cGridEficiencia1.Checked = True
            End If

            If cGridEficiencia1.Checked = False And cGridEficiencia2.Checked = False Then
                cGridEficiencia1.Checked = True
                cGridEficiencia2.Checked = True
            End If
        Else
            cGridEficiencia1.Checked = False
            cGridEficiencia2.Checked = False
        End If

        ' After the cascade, the selection child is forced off whenever the study region equals
        ' the reference region, using the same comparison as Load but without the rgOperacion
        ' test. Suppose cGridEficiencia2 was the only child on: turning it off here also unchecks
        ' the parent through cGridEficiencia2_CheckedChanged. This runs on every change, including
        ' when the parent is being cleared.
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca Then
            Me.cGridEficiencia2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the full child checks the parent; unchecking it clears the parent only if the
    ''' selection child is also off.
    ''' </summary>
    Private Sub cGridEficiencia1_CheckedChanged(sender As Object, e As EventArgs) Handles cGridEficiencia1.CheckedChanged
        If cGridEficiencia1.Checked Then
            cGridEficiencia.Checked = True
        Else
            If cGridEficiencia2.Checked = False Then
                cGridEficiencia.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the selection child checks the parent; unchecking it clears the parent only if the
    ''' full child is also off.
    ''' </summary>
    Private Sub cGridEficiencia2_CheckedChanged(sender As Object, e As EventArgs) Handles cGridEficiencia2.CheckedChanged
        If cGridEficiencia2.Checked Then
            cGridEficiencia.Checked = True
        Else
            If cGridEficiencia1.Checked = False Then
                cGridEficiencia.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same parent rules as cGeotipos_CheckedChanged for the Market Share/Network Share chart
    ''' options.
    ''' </summary>
    Private Sub cMarket_CheckedChanged(sender As Object, e As EventArgs) Handles cMarket.CheckedChanged
        If cMarket.Checked = True Then
            If cMarket1.Checked = False And cMarket2.Checked = True Then
                cMarket2.Checked = True
            End If

            If cMarket1.Checked = True And cMarket2.Checked = False Then
                cMarket1.Checked = True
            End If

            If cMarket1.Checked = False And cMarket2.Checked = False Then
                cMarket1.Checked = True
                cMarket2.Checked = True
            End If
        Else
            cMarket1.Checked = False
            cMarket2.Checked = False
        End If

        ' With a matching region, cMarket2 is forced off after the cascade. The parent stays
        ' checked as long as cMarket1 is on.
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca Then
            Me.cMarket2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the full child checks the parent; unchecking it clears the parent only if cMarket2
    ''' is also off.
    ''' </summary>
    Private Sub cMarket1_CheckedChanged(sender As Object, e As EventArgs) Handles cMarket1.CheckedChanged
        If cMarket1.Checked Then
            cMarket.Checked = True
        Else
            If cMarket2.Checked = False Then
                cMarket.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the selection child checks the parent; unchecking it clears the parent only if
    ''' cMarket1 is also off.
    ''' </summary>
    Private Sub cMarket2_CheckedChanged(sender As Object, e As EventArgs) Handles cMarket2.CheckedChanged
        If cMarket2.Checked Then
            cMarket.Checked = True
        Else
            If cMarket1.Checked = False Then
                cMarket.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same parent rules for the Market Share/Network Share grid options.
    ''' </summary>
    Private Sub cGridMarket_CheckedChanged(sender As Object, e As EventArgs) Handles cGridMarket.CheckedChanged
        If cGridMarket.Checked = True Then
            If cGridMarket1.Checked = False And cGridMarket2.Checked = True Then
                cGridMarket2.Checked = True
            End If

            If cGridMarket1.Checked = True And cGridMarket2.Checked = False Then
                cGridMarket1.Checked = True
            End If

            If cGridMarket1.Checked = False And cGridMarket2.Checked = False Then
                cGridMarket1.Checked = True
                cGridMarket2.Checked = True
            End If
        Else
            cGridMarket1.Checked = False
            cGridMarket2.Checked = False
        End If

        ' With a matching region, cGridMarket2 is forced off after the cascade, which can also
        ' uncheck the parent when cGridMarket1 is off.
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca Then
            Me.cGridMarket2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the full child checks the parent; unchecking it clears the parent only if
    ''' cGridMarket2 is also off.
    ''' </summary>
    Private Sub cGridMarket1_CheckedChanged(sender As Object, e As EventArgs) Handles cGridMarket1.CheckedChanged
        If cGridMarket1.Checked Then
            cGridMarket.Checked = True
        Else
            If cGridMarket2.Checked = False Then
                cGridMarket.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the selection child checks the parent; unchecking it clears the parent only if
    ''' cGridMarket1 is also off.
    ''' </summary>
    Private Sub cGridMarket2_CheckedChanged(sender As Object, e As EventArgs) Handles cGridMarket2.CheckedChanged
        If cGridMarket2.Checked Then
            cGridMarket.Checked = True
        Else
            If cGridMarket1.Checked = False Then
                cGridMarket.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same parent rules for the coverage grid options.
    ''' </summary>
    Private Sub cGridCoberturas_CheckedChanged(sender As Object, e As EventArgs) Handles cGridCoberturas.CheckedChanged
        If cGridCoberturas.Checked = True Then
            If cGridCoberturas1.Checked = False And cGridCoberturas2.Checked = True Then
                cGridCoberturas2.Checked = True
            End If

            If cGridCoberturas1.Checked = True And cGridCoberturas2.Checked = False Then
                cGridCoberturas1.Checked = True
            End If

            If cGridCoberturas1.Checked = False And cGridCoberturas2.Checked = False Then
                cGridCoberturas1.Checked = True
                cGridCoberturas2.Checked = True
            End If
        Else
            cGridCoberturas1.Checked = False
            cGridCoberturas2.Checked = False
        End If

        ' With a matching region, cGridCoberturas2 is forced off, and if cGridCoberturas1 is off
        ' the parent follows.
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") = frmSeleccionRedSimulacion.regionesDefectoMarca Then
            Me.cGridCoberturas2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the full child checks the parent; unchecking it clears the parent only if
    ''' cGridCoberturas2 is also off.
    ''' </summary>
    Private Sub cGridCoberturas1_CheckedChanged(sender As Object, e As EventArgs) Handles cGridCoberturas1.CheckedChanged
        If cGridCoberturas1.Checked Then
            cGridCoberturas.Checked = True
        Else
            If cGridCoberturas2.Checked = False Then
                cGridCoberturas.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the selection child checks the parent; unchecking it clears the parent only if
    ''' cGridCoberturas1 is also off.
    ''' </summary>
    Private Sub cGridCoberturas2_CheckedChanged(sender As Object, e As EventArgs) Handles cGridCoberturas2.CheckedChanged
        If cGridCoberturas2.Checked Then
            cGridCoberturas.Checked = True
        Else
            If cGridCoberturas1.Checked = False Then
                cGridCoberturas.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets or clears every parent box, and each parent handler then cascades to its children,
    ''' including the forced-off selection child on a matching region. cEficiencia and cMapa have no
    ''' child boxes, so only their own state changes.
    ''' </summary>
    Private Sub tsTodo_Toggled(sender As Object, e As EventArgs) Handles tsTodo.Toggled
        If Me.tsTodo.IsOn Then
            Me.cGeotipos.Checked = True
            Me.cGridEficiencia.Checked = True
            Me.cMarket.Checked = True
            Me.cGridMarket.Checked = True
            Me.cGridCoberturas.Checked = True
            Me.cEficiencia.Checked = True
            Me.cMapa.Checked = True
        Else
            Me.cGeotipos.Checked = False
            Me.cGridEficiencia.Checked = False
            Me.cMarket.Checked = False
            Me.cGridMarket.Checked = False
            Me.cGridCoberturas.Checked = False
            Me.cEficiencia.Checked = False
            Me.cMapa.Checked = False
        End If
    End Sub
End Class
