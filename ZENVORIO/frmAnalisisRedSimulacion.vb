' Builds the results window for a network simulation, with one tab per analysis in a DevExpress
' tabbed view. On load it sizes the form, takes its title from the operation chosen on the
' selection form and adds the tabs in a fixed order. Each tab helper adds its user control between
' BeginUpdate and EndUpdate and then activates the new tab. A print-link handler builds a page
' from a text header and the image currently on the clipboard.
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports DevExpress.XtraPrinting

Public Class frmAnalisisRedSimulacion

    Private Sub linkGrid1Report_CreateDetailArea(ByVal sender As Object,
    ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        ' The usable page rectangle sets the size of both bricks, so the layout follows the page
        ' size and margins.
        Dim br As RectangleF = CType(sender, DevExpress.XtraPrinting.Link).PrintingSystem.PageSettings.UsablePageRect
        'draw report header
        Dim rpHead As TextBrick
        rpHead = New TextBrick()
        rpHead.Text = "Mapa de eficiencia"
        rpHead.Font = New Font("Arial", 15)
        ' The header takes 96% of the usable width and 34 units of height; for example, a usable
        ' width of 700 gives 672.
        rpHead.Rect = New RectangleF(0, 0, br.Width * 0.96, 34)
        rpHead.BorderWidth = 0
        rpHead.BackColor = Color.Transparent
        rpHead.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        rpHead.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(rpHead)

        ' The image starts at y = 30, so it overlaps the last 4 units of the header. It is taken
        ' from the clipboard, so a picture must be copied there before the report is built.
        Dim img = e.Graph.DrawImage(Clipboard.GetImage, New RectangleF(0, 30, br.Width * 0.96, br.Height * 0.96 - 34))
        img.BorderWidth = 0
        ' ZoomImage scales the picture to fit the rectangle while keeping its proportions.
        img.SizeMode = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
    End Sub

    Private Sub frmAnalisisRed_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = 984
        Me.Height = 798
        ' The title is read from the operation radio group on the selection form, so that form's
        ' choice must already be set.
        Me.Text = frmSeleccionRedSimulacion.rgOperacion.EditValue
        CrearPestañas()
    End Sub
    Private Sub CrearPestañas()
        ' A wait form stays up while the user controls are created and is closed once every tab
        ' has been added.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
        ' Index 1 of the operation choice leaves out both Market Share/Network Share tabs; any
        ' other index keeps them.
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex <> 1 Then
            añadirPestañaMSNS("Market Share/Network Share")
            añadirPestañaGridMSNS("Grid Market Share/Network Share")
        End If
        añadirPestañaGridEficienciaPV("Eficiencia PV")
        añadirPestañaGridCoberturas("Grid Coberturas Total Mercado")
        añadirPestañaMapa("Mapa")
        añadirPestañaGridTasas("Geotipos")
        añadirPestañaGraficoEficienciaPV("Gr.Eficiencia PV")
        añadirPestañaImpresion("Impresión")
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        ' Each helper activates the tab it adds, which would leave the print tab in front. The
        ' Eficiencia PV tab is looked up by its caption text, so this string must match the
        ' caption passed to its helper.
        Me.TabbedView.Controller.Activate(Me.TabbedView.Controller.Manager.GetDocument(DocManagerBase.getUserControlFromTabbedView(Me.TabbedView, "Eficiencia PV")))
    End Sub
    Private Sub añadirPestañaGridTasas(ByVal Caption As String)
        ' BeginUpdate and EndUpdate group the add and the caption change into one layout pass.
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_gridTasasSimulacion
        newUserC.Name = "Doc_GridTasas"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaGraficoEficienciaPV(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_GraficoEficienciaPV
        newUserC.Name = "Doc_GraficoEficienciaPV"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaMSNS(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_GraficoMSNS
        newUserC.Name = "Doc_GraficoMSNS"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaGridMSNS(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_gridMSNS
        newUserC.Name = "Doc_GridMSNS"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaGridCoberturas(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_gridCoberturas
        newUserC.Name = "Doc_GridCoberturas"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaGridEficienciaPV(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_GridEficienciaPVSimulacion
        newUserC.Name = "Doc_GridEficienciaPV"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaMapa(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_MapaEficienciaSimulacion
        newUserC.Name = "Doc_Mapa"
        ' The sales threshold from the selection form is given to the map control before it is
        ' added as a tab.
        newUserC.umbral = frmSeleccionRedSimulacion.txtUmbralVentas.EditValue
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
    Private Sub añadirPestañaImpresion(ByVal Caption As String)
        Me.TabbedView.BeginUpdate()

        Dim newUserC As New UserC_MenuImpresion
        ' Unlike the other tabs, this control's name is the same as its caption.
        newUserC.Name = "Impresión"
        Dim newTab As BaseDocument = Me.TabbedView.AddDocument(newUserC)
        newTab.Caption = Caption
        Me.TabbedView.EndUpdate()
        Me.TabbedView.Controller.Activate(newTab)
    End Sub
End Class
