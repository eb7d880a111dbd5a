' Builds an analysis window that shows its results as eight tabbed documents inside a DevExpress
' tabbed view. On load, the form sets its size and takes its caption from the selection form's
' operation choice, then calls CrearPestañas. CrearPestañas shows a wait form, adds each tab
' through its own helper, and finally brings the Market Share/Network Share tab back to the front.
' Most helpers only host a ready-made user control. The travel-distance helper first runs a
' two-stage SQL query that builds running totals per point of sale, then hands the result to a
' pivot grid. A separate print handler places a title and the clipboard image on a report page.
Imports DevExpress.XtraBars.Docking.Helpers
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports PELRAVEL.MapasCore
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Text
Public Class frmAnalisisRedCuota

#Region "Procedures"
    ''' <summary>
    ''' Print-area handler. The sender must be a Link, or the TryCast yields Nothing and the
    ''' property access throws. The title band is 34 units high, and the image starts at y=30, so
    ''' the two overlap by 4 units. Both are 96% of the usable width. With a usable height of 800,
    ''' the image gets 768 − 34 = 734 units.
    ''' </summary>
    Private Sub linkGrid1Report_CreateDetailArea(ByVal sender As Object, e As CreateAreaEventArgs)
        Dim pageRect As RectangleF = (TryCast(sender, Link)).PrintingSystem.PageSettings.UsablePageRect
        Dim title As TextBrick = New TextBrick
        title.Text = "Mapa de eficiencia"
        title.Font = New Font("Arial", 15)
        title.Rect = New RectangleF(0, 0, pageRect.Width * 0.96, 34)
        title.BorderWidth = 0
        title.BackColor = Color.Transparent
        title.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        title.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(title)

        ' Clipboard.GetImage returns Nothing when the clipboard holds no image. ZoomImage scales
        ' the picture to fit the rectangle while keeping its proportions.
        Dim pictureBrick As ImageBrick = e.Graph.DrawImage(Clipboard.GetImage(), New RectangleF(0, 30, pageRect.Width * 0.96, pageRect.Height * 0.96 - 34))
        pictureBrick.BorderWidth = 0
        pictureBrick.SizeMode = ImageSizeMode.ZoomImage
    End Sub

    Private Sub frmAnalisisRed_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 985
        Me.Height = 800
        ' The caption is read from the default instance of the selection form, so that form must
        ' still hold its radio-group value when this form loads.
        Me.Text = frmSeleccionRedSimulacion.rgOperacion.EditValue
        CrearPestañas()

    End Sub

    ''' <summary>
    ''' The order of the calls below sets the order of the tabs. Each helper activates its own tab,
    ''' so without the final step the "Impresión" tab would be left active.
    ''' </summary>
    Private Sub CrearPestañas()

        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)

        añadirPestañaMSNS("Market Share/Network Share")
        añadirPestañaGridMSNS("Grid Market Share/Network Share")
        añadirPestañaGridCoberturas("Grid Coberturas Total Mercado")
        añadirPestañaGridEficienciaPV("Eficiencia PV")
        añadirPestañaDistanciaDesplazamiento("Distancia Desplazamiento")
        añadirPestañaGraficoEficienciaPV("Gr.Eficiencia PV")
        añadirPestañaMapa("Mapa")
        añadirPestañaImpresion("Impresión")

        ' The tab is found by its caption, so this string must match the one passed at the start
        ' of the sequence exactly.
        TabbedView.Controller.Activate(TabbedView.Controller.Manager.GetDocument(DocManagerBase.getUserControlFromTabbedView(TabbedView, "Market Share/Network Share")))

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Adds a pivot grid of cumulative sales, potential, share and population by travel time for
    ''' each point of sale in the selected network.
    ''' </summary>
    Private Sub añadirPestañaDistanciaDesplazamiento(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim userC1 As PivotGrid_UserControl = New PivotGrid_UserControl
        userC1.Dock = DockStyle.Fill


        Dim ds As DataSet = New DataSet
        Dim sql As StringBuilder = New StringBuilder


        ' The first statement groups rows by travel time and point of sale into the temp table #t.
        ' NULLIF turns a zero potential into NULL, so the share becomes NULL instead of raising a
        ' divide-by-zero error.
        sql.Append("SELECT [tiempo_min]                             AS Tiempo, " + vbCrLf)
        sql.Append("       pv.nombre                                AS PuntoVenta, " + vbCrLf)
        sql.Append("       Sum([VtasPropias])                       AS Matriculaciones, " + vbCrLf)
        sql.Append("       Sum([PotTotales])                        AS Potencial, " + vbCrLf)
        sql.Append("       Sum(VtasPropias) * 100 / NULLIF(Sum(PotTotales), 0) AS MS, " + vbCrLf)
        sql.Append("       Sum (ter.POB)                            AS Poblacion " + vbCrLf)
        sql.Append("INTO   #t " + vbCrLf)
        ' Doubling any "]" keeps the database name inside its bracketed identifier.
        sql.Append("FROM   [" + Replace(Declaraciones.UserInfo.bbddVentas, "]", "]]") + "].[dbo].[PV_Ventas_potencial_cuotas] cuo, " + vbCrLf)
        sql.Append("       [administracionOnline].[dbo].[territorio_7] ter, " + vbCrLf)
        sql.Append("       [galvalia_2012].dbo.puntosventa_Redes_7 pv " + vbCrLf)
        ' Doubling single quotes keeps the user id inside its string literal.
        sql.Append("WHERE  ID_USUARIO = '" + Replace(Declaraciones.UserInfo.IdUser, "'", "''") + "' " + vbCrLf)
        sql.Append("       AND seleccion = 'Base' " + vbCrLf)
        ' Pads the numeric postal code to five digits so it matches the text code in the territory
        ' table: 8001 becomes '000008001', whose right five characters are '08001'.
        sql.Append("       AND RIGHT('00000' + Cast(cuo.CODPOS AS VARCHAR(5)), 5) = ter.CPOST " + vbCrLf)
        sql.Append("       AND cuo.nmuni = ter.nmuni " + vbCrLf)
        sql.Append("       AND pv.ID_RED = " & frmSeleccionRedSimulacion.id_red & vbCrLf)
        sql.Append("       AND pv.idzona=cuo.idzona and pv.idconcesion=cuo.idconcesion and pv.IDPV = cuo.IDPV " & vbCrLf)
        sql.Append("GROUP  BY [tiempo_min], " + vbCrLf)
        sql.Append("          pv.nombre")
        sql.Append(" " + vbCrLf)
        ' The second statement computes running sums per point of sale, ordered by time. The three
        ' derived tables are joined back on point of sale and time. For times 10 and 20 with
        ' registrations 5 and 3 and potential 50 and 50, the output is Mat 5, 8; Pot 50, 100; and
        ' MS 10, 8. If a time value repeats within one point of sale, the default RANGE frame
        ' gives all of those rows the same total.
        sql.Append("SELECT tmat.PuntoVenta, " + vbCrLf)
        sql.Append("       tmat.Tiempo, " + vbCrLf)
        sql.Append("       tmat.Mat_Acum as Mat, " + vbCrLf)
        sql.Append("       tpot.Pot_Acum as Pot, " + vbCrLf)
        sql.Append("       tmat.Mat_Acum * 100 / NULLIF(tpot.Pot_Acum, 0) AS MS, " + vbCrLf)
        sql.Append("       tpob.Pob_Acum as Pob" + vbCrLf)
        sql.Append("FROM   (SELECT PuntoVenta, " + vbCrLf)
        sql.Append("               tiempo, " + vbCrLf)
        sql.Append("               matriculaciones, " + vbCrLf)
        sql.Append("               Sum(matriculaciones) " + vbCrLf)
        sql.Append("                 OVER ( " + vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " + vbCrLf)
        sql.Append("                   ORDER BY tiempo ) AS Mat_Acum " + vbCrLf)
        sql.Append("        FROM   #t) tmat, " + vbCrLf)
        sql.Append("       (SELECT PuntoVenta, " + vbCrLf)
        sql.Append("               tiempo, " + vbCrLf)
        sql.Append("               Potencial, " + vbCrLf)
        sql.Append("               Sum(Potencial) " + vbCrLf)
        sql.Append("                 OVER ( " + vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " + vbCrLf)
        sql.Append("                   ORDER BY tiempo ) AS Pot_Acum " + vbCrLf)
        sql.Append("        FROM   #t) tpot, " + vbCrLf)
        sql.Append("       (SELECT PuntoVenta, " + vbCrLf)
        sql.Append("               tiempo, " + vbCrLf)
        sql.Append("               poblacion, " + vbCrLf)
        sql.Append("               Sum(poblacion) " + vbCrLf)
        sql.Append("                 OVER ( " + vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " + vbCrLf)
        sql.Append("                   ORDER BY tiempo ) AS Pob_Acum " + vbCrLf)
        sql.Append("        FROM   #t) tpob " + vbCrLf)
        sql.Append("WHERE  tmat.PuntoVenta = tpot.PuntoVenta " + vbCrLf)
        sql.Append("       AND tmat.tiempo = tpot.tiempo " + vbCrLf)
        sql.Append("       AND tmat.PuntoVenta = tpob.PuntoVenta " + vbCrLf)
        sql.Append("       AND tmat.tiempo = tpob.tiempo " + vbCrLf)
        sql.Append("ORDER  BY tmat.PuntoVenta, " + vbCrLf)
        sql.Append("          tmat.tiempo ")

        ' The result set is expected under the table name "Table", which is the name passed here
        ' and read on the next line.
        ds = PELRAVEL_Base.WebDs.MyReader(sql.ToString(), True, "PASSWORD_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)
        ' The pivot user control builds the grid from the table, and that grid becomes the
        ' document's content.
        Dim doc1 As BaseDocument = TabbedView.AddDocument(userC1.crearPivotGridDistanciaDesplazamiento(ds.Tables("Table")))
        doc1.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(doc1)
    End Sub


    Private Sub añadirPestañaGraficoEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()
        ' Every tab control gets a distinct Name. The caption text is what the form later uses to
        ' find a tab.
        Dim userC As UserC_GraficoEficienciaPV = New UserC_GraficoEficienciaPV()
        userC.Name = "Doc_GraficoEficienciaPV"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub

    Private Sub añadirPestañaMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()
        ' This is the first tab added. CrearPestañas later looks it up by caption and activates
        ' it.
        Dim userC As UserC_GraficoMSNS = New UserC_GraficoMSNS()
        userC.Name = "Doc_GraficoMSNS"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub

    Private Sub añadirPestañaGridMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim userC As UserC_gridMSNS = New UserC_gridMSNS()
        userC.Name = "Doc_GridMSNS"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub

    Private Sub añadirPestañaGridCoberturas(ByVal Caption As String)
        TabbedView.BeginUpdate()
        ' BeginUpdate and EndUpdate wrap the addition so the view redraws once. Activation comes
        ' after EndUpdate so it works on the updated layout.
        Dim userC As UserC_gridCoberturas = New UserC_gridCoberturas()
        userC.Name = "Doc_GridCoberturas"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub

    Private Sub añadirPestañaGridEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim userC As UserC_gridEficienciaPVCuota = New UserC_gridEficienciaPVCuota()
        userC.Name = "Doc_GridEficienciaPV"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub


    Private Sub añadirPestañaMapa(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim userC As UserC_MapaEficiencia = New UserC_MapaEficiencia()
        userC.Name = "Doc_Mapa"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub

    Private Sub añadirPestañaImpresion(ByVal Caption As String)
        TabbedView.BeginUpdate()
        Dim userC As UserC_MenuImpresion = New UserC_MenuImpresion()
        ' Unlike the other helpers, this control's Name is set to the same text as its caption.
        userC.Name = "Impresión"

        Dim doc As BaseDocument = TabbedView.AddDocument(userC)
        doc.Caption = Caption
        TabbedView.EndUpdate()

        TabbedView.Controller.Activate(doc)
    End Sub


#End Region

End Class
