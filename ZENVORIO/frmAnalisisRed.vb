' A form that opens a set of network-analysis views as tabs and can lay out a printable page from
' a clipboard image. On load it sets a fixed size, takes its caption from the operation chosen on
' frmSeleccionRedSimulacion, and calls CrearPestañas. CrearPestañas shows a wait form and adds
' eight user controls as documents in TabbedView, in a fixed order. Each tab is activated as it is
' added, and then the Market Share/Network Share tab is made active again. The print handler draws
' a title and then the clipboard image below it.
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraSplashScreen
Imports ZENVORIO.UserControlAnalisisRed

Public Class frmAnalisisRed
    ''' <summary>
    ''' The sender must be a printing Link, because its page settings give the usable area that both
    ''' bricks are sized against.
    ''' </summary>
    Private Sub linkGrid1Report_CreateDetailArea(ByVal sender As Object,
                             ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        Dim r As RectangleF = (TryCast(sender, Link)).PrintingSystem.PageSettings.
            UsablePageRect
        Dim tbTitulo As New TextBrick
        With tbTitulo
            .Text = "Mapa de eficiencia"
            .Font = New Font("Arial", 15)
            ' The title box is 96% of the usable width and 34 units tall. For example, a usable
            ' width of 1000 gives a box 960 wide.
            .Rect = New RectangleF(0, 0, r.Width * 0.96, 34)
            .BorderWidth = 0
            .BackColor = Color.Transparent
            .HorzAlignment = HorzAlignment.Near
            .VertAlignment = VertAlignment.Center
        End With
        e.Graph.DrawBrick(tbTitulo)

        ' This needs an image already on the clipboard. The image starts at y = 30, so it overlaps
        ' the title by 4 units. Its height is 96% of the usable height minus 34: a usable height
        ' of 1000 gives 926, so the image fills y = 30 to 956.
        Dim ib As ImageBrick = e.Graph.DrawImage(Clipboard.GetImage,
            New RectangleF(0, 30, r.Width * 0.96, (r.Height * 0.96) - 34))
        ib.BorderWidth = 0
        ' ZoomImage scales the picture to fit the rectangle and keeps its aspect ratio.
        ib.SizeMode = ImageSizeMode.ZoomImage

    End Sub
    Private Sub frmAnalisisRed_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 985
        Me.Height = 800
        ' Reads the radio group on the default instance of the selection form, so that form must
        ' already hold a value.
        Me.Text = frmSeleccionRedSimulacion.rgOperacion.EditValue
        CrearPestañas()
    End Sub
    Private Sub CrearPestañas()
        SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
        añadirPestañaMSNS("Market Share/Network Share")
        añadirPestañaGridMSNS("Grid Market Share/Network Share")
        añadirPestañaGridCoberturas("Grid Coberturas Total Mercado")
        añadirPestañaGridEficienciaPV("Eficiencia PV")
        añadirPestañaGraficoEficienciaPV("Gr.Eficiencia PV")
        añadirPestañaMapa("Mapa")
        añadirPestañaGridTasas("Geotipos")
        añadirPestañaImpresion("Impresión")
        ' Finds the tab again by its caption, so this string must match the one passed on the
        ' first add call exactly.
        TabbedView.Controller.Activate(TabbedView.Controller.Manager.GetDocument(DocManagerBase.getUserControlFromTabbedView(TabbedView, "Market Share/Network Share")))
        SplashScreenManager.CloseForm()
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Every añadirPestaña method follows the same pattern. It wraps the add in
    ''' BeginUpdate/EndUpdate so the layout refreshes once, gives the control a name, sets the tab
    ''' caption, and activates the new document only after EndUpdate.
    ''' </summary>
    Private Sub añadirPestañaGridTasas(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_gridTasas()
        DocGraficoMSNS.Name = "Doc_GridTasas"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)

    End Sub
    Private Sub añadirPestañaGraficoEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_GraficoEficienciaPV()
        DocGraficoMSNS.Name = "Doc_GraficoEficienciaPV"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub


    Private Sub añadirPestañaMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_GraficoMSNS()
        DocGraficoMSNS.Name = "Doc_GraficoMSNS"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub
    Private Sub añadirPestañaGridMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_gridMSNS()
        DocGraficoMSNS.Name = "Doc_GridMSNS"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub
    Private Sub añadirPestañaGridCoberturas(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_gridCoberturas()
        DocGraficoMSNS.Name = "Doc_GridCoberturas"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub
    Private Sub añadirPestañaGridEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_gridEficienciaPV()
        DocGraficoMSNS.Name = "Doc_GridEficienciaPV"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub
    Private Sub añadirPestañaMapa(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_MapaEficiencia()
        DocGraficoMSNS.Name = "Doc_Mapa"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub
    Private Sub añadirPestañaImpresion(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim DocGraficoMSNS As New UserC_MenuImpresion()
        ' This control is named with the caption text itself, not the Doc_ prefix the other tabs
        ' use.
        DocGraficoMSNS.Name = "Impresión"
        Dim doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView.AddDocument(DocGraficoMSNS)
        doc.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc)
    End Sub


End Class
