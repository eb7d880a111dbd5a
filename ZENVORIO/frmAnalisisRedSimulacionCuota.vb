' Builds a tabbed analysis window for a network simulation. On load it sizes the form, takes its
' title from the selection form's operation choice, and fills a DevExpress tabbed view with one
' document per analysis control. The two market share and network share tabs are left out when the
' second operation option is chosen. Each tab helper wraps a new user control in a document inside
' a BeginUpdate/EndUpdate pair and then activates it, and a wait form stays up while the tabs are
' built. A separate print handler draws a title and the clipboard image onto a report page.
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking2010.Views.Widget
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils

Public Class frmAnalisisRedSimulacionCuota

    ''' <summary>
    ''' Draws a report detail area: a 34-unit-tall title band across 96% of the usable page width,
    ''' then the clipboard image below it. The sender must be a Link, because its printing system
    ''' supplies the page rectangle, and the clipboard must hold the image to print when the report
    ''' is built.
    ''' </summary>
    Private Sub linkGrid1Report_CreateDetailArea(sender As Object, e As CreateAreaEventArgs)
        Dim pageRect As System.Drawing.RectangleF = CType((TryCast(sender, Link)).PrintingSystem.PageSettings, XtraPageSettingsBase).UsablePageRect
        Dim header As TextBrick = New TextBrick()
        header.Text = "Mapa de eficiencia"
        header.Font = New Font("Arial", 15)
        header.Rect = New RectangleF(0, 0, pageRect.Width * 0.96F, 34)
        header.BorderWidth = 0
        header.BackColor = Color.Transparent
        header.HorzAlignment = HorzAlignment.Near
        header.VertAlignment = VertAlignment.Center
        e.Graph.DrawBrick(header)

        ' The image starts at y=30, so it overlaps the title's lower 4 units, and its height is
        ' 96% of the page minus the title. For example, a usable height of 1000 gives 960 - 34 =
        ' 926.
        Dim imgBrick As ImageBrick = e.Graph.DrawImage(Clipboard.GetImage(), New RectangleF(0, 30, pageRect.Width * 0.96F, pageRect.Height * 0.96F - 34))
        imgBrick.BorderWidth = 0
        imgBrick.SizeMode = ImageSizeMode.ZoomImage
    End Sub

    Private Sub frmAnalisisRed_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Width = 984
        Me.Height = 798
        ' The title reads the selection form's radio group value, so that form's choice must
        ' already be set when this form loads.
        Me.Text = frmSeleccionRedSimulacion.rgOperacion.EditValue

        CrearPestañas()
    End Sub
    Private Sub CrearPestañas()
        ' The wait form covers this form while every tab control is created, and it is closed only
        ' after the last tab is added.
        SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)

        ' When SelectedIndex is 1, the first two tabs are skipped and the view starts with the
        ' efficiency grid.
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            añadirPestañaMSNS("Market Share/Network Share")
            añadirPestañaGridMSNS("Grid Market Share/Network Share")
        End If

        añadirPestañaGridEficienciaPV("Eficiencia PV")
        añadirPestañaGridCoberturas("Grid Coberturas Total Mercado")
        añadirPestañaMapa("Mapa")
        añadirPestañaMapaAnalisis("Análisis")
        añadirPestañaGraficoEficienciaPV("Gr.Eficiencia PV")
        añadirPestañaImpresion("Impresión")

        SplashScreenManager.CloseForm()
        ' Each helper activates the document it just added, which would leave the print tab in
        ' front. This line looks up the control captioned "Eficiencia PV" and brings its document
        ' back to the front.
        TabbedView.Controller.Activate(TabbedView.Controller.Manager.GetDocument(DocManagerBase.getUserControlFromTabbedView(TabbedView, "Eficiencia PV")))
    End Sub

    ''' <summary>
    ''' All the tab helpers follow one pattern: they add the document and set its caption inside
    ''' BeginUpdate/EndUpdate, then activate it once the batch is closed.
    ''' </summary>
    Private Sub añadirPestañaGraficoEficienciaPV(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_GraficoEficienciaPV1 As New UserC_GraficoEficienciaPV()
        UserC_GraficoEficienciaPV1.Name = "Doc_GraficoEficienciaPV"

        Dim DocmanagerGraficoEficienciaPV = TabbedView.AddDocument(UserC_GraficoEficienciaPV1)
        DocmanagerGraficoEficienciaPV.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerGraficoEficienciaPV)
    End Sub

    Private Sub añadirPestañaMSNS(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_GraficoMSNS1 As New UserC_GraficoMSNS()
        UserC_GraficoMSNS1.Name = "Doc_GraficoMSNS"

        Dim DocmanagerGraficoMSNS = TabbedView.AddDocument(UserC_GraficoMSNS1)
        DocmanagerGraficoMSNS.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerGraficoMSNS)
    End Sub

    Private Sub añadirPestañaGridMSNS(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_gridMSNS1 As New UserC_gridMSNS()
        UserC_gridMSNS1.Name = "Doc_GridMSNS"

        Dim DocmanagerGridMSNS = TabbedView.AddDocument(UserC_gridMSNS1)
        DocmanagerGridMSNS.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerGridMSNS)
    End Sub

    Private Sub añadirPestañaGridCoberturas(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_gridCoberturas1 As New UserC_gridCoberturas()
        UserC_gridCoberturas1.Name = "Doc_GridCoberturas"

        Dim DocmanagerGridCoberturas = TabbedView.AddDocument(UserC_gridCoberturas1)
        DocmanagerGridCoberturas.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerGridCoberturas)
    End Sub

    Private Sub añadirPestañaGridEficienciaPV(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_GridEficienciaPVSimulacionCuota1 As New UserC_GridEficienciaPVSimulacionCuota()
        UserC_GridEficienciaPVSimulacionCuota1.Name = "Doc_GridEficienciaPV"

        Dim DocmanagerGridEficienciaPV = TabbedView.AddDocument(UserC_GridEficienciaPVSimulacionCuota1)
        DocmanagerGridEficienciaPV.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerGridEficienciaPV)
    End Sub

    Private Sub añadirPestañaMapa(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_MapaEficienciaSimulacion1 As New UserC_MapaEficienciaSimulacion()
        UserC_MapaEficienciaSimulacion1.Name = "Doc_Mapa"
        ' The sales threshold is copied from the selection form into the map control before its
        ' document is added to the view.
        UserC_MapaEficienciaSimulacion1.umbral = frmSeleccionRedSimulacion.txtUmbralVentas.EditValue
        Dim DocmanagerMapa = TabbedView.AddDocument(UserC_MapaEficienciaSimulacion1)
        DocmanagerMapa.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerMapa)

    End Sub

    Private Sub añadirPestañaMapaAnalisis(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_MapaAnalisisCP1 As New UserC_MapaAnalisisCP()
        ' This name is the same as the map tab control's name, so "Doc_Mapa" does not pick out a
        ' single tab.
        UserC_MapaAnalisisCP1.Name = "Doc_Mapa"
        UserC_MapaAnalisisCP1.Dock = DockStyle.Fill
        Dim DocmanagerMapa = TabbedView.AddDocument(UserC_MapaAnalisisCP1)
        ' Unlike the other helpers, this one activates the document inside its own update and
        ' pumps pending messages before and after EndUpdate. The control can then lay out in the
        ' visible tab before the view's update ends and the forced repaint below.
        DocmanagerMapa.BeginUpdate()
        DocmanagerMapa.Caption = Caption
        TabbedView.Controller.Activate(DocmanagerMapa)
        Application.DoEvents()
        DocmanagerMapa.EndUpdate()
        Application.DoEvents()
        TabbedView.EndUpdate()

        UserC_MapaAnalisisCP1.Invalidate()
        UserC_MapaAnalisisCP1.Refresh()
        UserC_MapaAnalisisCP1.ResumeLayout()
    End Sub

    Private Sub añadirPestañaImpresion(Caption As String)
        TabbedView.BeginUpdate()
        Dim UserC_MenuImpresion1 As New UserC_MenuImpresion()
        ' This control is named after its caption, while the other tab controls use "Doc_" names.
        UserC_MenuImpresion1.Name = "Impresión"
        Dim DocmanagerImpresion = TabbedView.AddDocument(UserC_MenuImpresion1)
        DocmanagerImpresion.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(DocmanagerImpresion)
    End Sub
End Class
