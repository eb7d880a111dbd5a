Namespace SIMMIX_MAP
Partial Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement17 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement18 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement19 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement20 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement24 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement25 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement26 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement27 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement21 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement22 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim DockingContainer1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer()
        Dim TileItemElement28 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement23 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapas))
        Me.DocumentGroup1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.Document1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPushPin = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.UC_PushPin1 = New UC_PushPin()
        Me.DockMapa = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.grpMapa = New DevExpress.XtraEditors.GroupControl()
        Me.pcFiltros = New DevExpress.XtraEditors.PanelControl()
        Me.UC_SeleccionDR1 = New UC_SeleccionDR()
        Me.bntLider = New DevExpress.XtraEditors.CheckButton()
        Me.btnDato = New DevExpress.XtraEditors.CheckButton()
        Me.lbSender = New DevExpress.XtraEditors.LabelControl()
        Me.lbSenderOwner = New DevExpress.XtraEditors.LabelControl()
        Me.GbRed = New DevExpress.XtraEditors.GroupControl()
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DockFiltrosParque = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer2 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelParque = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.UC_FiltrosParque1 = New UC_FiltrosParque()
        Me.panelContainer1 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockLiderProvincial = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer3 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.UC_LiderProvincial1 = New UC_LiderProvincial()
        Me.DockPivotGrid = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer4 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelPivotCtrl = New DevExpress.XtraEditors.PanelControl()
        Me.Image24 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAbrir = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGrabar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.btnLeyenda = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPlanearRuta = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBuscarLugaresCercanos = New DevExpress.XtraBars.BarButtonItem()
        Me.btnMostrarOcultarIndicaciones = New DevExpress.XtraBars.BarButtonItem()
        Me.btnExportarExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPushPin = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPushPinCompetencia = New DevExpress.XtraBars.BarButtonItem()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.TimerAct = New System.Windows.Forms.Timer(Me.components)
        Me.tnpMenu = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.NavFiltros = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.NavVN = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavParque = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnLiderProvincial = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnRedActual = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnInicializar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavPin = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavTramos = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavOpc = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.OpcLeyenda = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.OpcPlanear = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.OpcBuscar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.OpcIndicadores = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.TileNavItem1 = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnGreen = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.btnYellow = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.BtnRed = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.OpcExcel = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnPrintMapa = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavTerritorios = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.territorioBing = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioProvincias = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioCPs = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioRegiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioZonas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioConcesiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioPuntosDeVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.MapaTartaCuotas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.TileNavMapa = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.MapaMatr = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.MapaTartaMatr = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.MapaCuotas = New DevExpress.XtraBars.Navigation.TileNavItem()
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPushPin.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.DockMapa.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.grpMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMapa.SuspendLayout()
        CType(Me.pcFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcFiltros.SuspendLayout()
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockFiltrosParque.SuspendLayout()
        Me.ControlContainer2.SuspendLayout()
        CType(Me.PanelParque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelParque.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.panelContainer1.SuspendLayout()
        Me.DockLiderProvincial.SuspendLayout()
        Me.ControlContainer3.SuspendLayout()
        Me.DockPivotGrid.SuspendLayout()
        Me.ControlContainer4.SuspendLayout()
        CType(Me.PanelPivotCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DocumentGroup1
        '
        Me.DocumentGroup1.Items.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document() {Me.Document1})
        '
        'Document1
        '
        Me.Document1.Caption = "Mapa"
        Me.Document1.ControlName = "DockMapa"
        Me.Document1.FloatLocation = New System.Nullable(Of System.Drawing.Point)(New System.Drawing.Point(886, 531))
        Me.Document1.FloatSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(1034, 658))
        Me.Document1.Properties.AllowClose = DevExpress.Utils.DefaultBoolean.[False]
        Me.Document1.Properties.AllowFloat = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[True]
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.Image24
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnAbrir, Me.btnGrabar, Me.btnImprimir, Me.btnLeyenda, Me.btnPlanearRuta, Me.btnBuscarLugaresCercanos, Me.btnMostrarOcultarIndicaciones, Me.btnExportarExcel, Me.btnPushPin, Me.btnPushPinCompetencia})
        Me.BarManager1.MaxItemId = 10
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1213, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 881)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1213, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 881)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1213, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 881)
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPushPin})
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockMapa, Me.DockFiltrosParque, Me.panelContainer1})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'DockPushPin
        '
        Me.DockPushPin.Controls.Add(Me.ControlContainer1)
        Me.DockPushPin.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.ID = New System.Guid("04664833-a300-4ebc-9040-3e1af567353d")
        Me.DockPushPin.Location = New System.Drawing.Point(0, 0)
        Me.DockPushPin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DockPushPin.Name = "DockPushPin"
        Me.DockPushPin.OriginalSize = New System.Drawing.Size(337, 200)
        Me.DockPushPin.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.Size = New System.Drawing.Size(0, 0)
        Me.DockPushPin.Text = "PushPin"
        Me.DockPushPin.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.PanelControl1)
        Me.ControlContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ControlContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlContainer1.Name = "ControlContainer1"
        Me.ControlContainer1.Size = New System.Drawing.Size(0, 0)
        Me.ControlContainer1.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.UC_PushPin1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(0, 0)
        Me.PanelControl1.TabIndex = 0
        '
        'UC_PushPin1
        '
        Me.UC_PushPin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_PushPin1.Location = New System.Drawing.Point(0, 0)
        Me.UC_PushPin1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.UC_PushPin1.Name = "UC_PushPin1"
        Me.UC_PushPin1.Size = New System.Drawing.Size(0, 0)
        Me.UC_PushPin1.TabIndex = 1
        '
        'DockMapa
        '
        Me.DockMapa.Controls.Add(Me.DockPanel1_Container)
        Me.DockMapa.DockedAsTabbedDocument = True
        Me.DockMapa.FloatLocation = New System.Drawing.Point(886, 531)
        Me.DockMapa.FloatSize = New System.Drawing.Size(1034, 658)
        Me.DockMapa.ID = New System.Guid("3757714b-7b8e-42a9-a78b-c54500b4a59c")
        Me.DockMapa.Name = "DockMapa"
        Me.DockMapa.Options.ShowCloseButton = False
        Me.DockMapa.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockMapa.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.DockMapa.SavedIndex = 1
        Me.DockMapa.Text = "Mapa"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.grpMapa)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1_Container.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(467, 797)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'grpMapa
        '
        Me.grpMapa.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpMapa.AppearanceCaption.Options.UseFont = True
        Me.grpMapa.AutoSize = True
        Me.grpMapa.Controls.Add(Me.pcFiltros)
        Me.grpMapa.Controls.Add(Me.bntLider)
        Me.grpMapa.Controls.Add(Me.btnDato)
        Me.grpMapa.Controls.Add(Me.lbSender)
        Me.grpMapa.Controls.Add(Me.lbSenderOwner)
        Me.grpMapa.Controls.Add(Me.GbRed)
        Me.grpMapa.Controls.Add(Me.MapCtrl)
        Me.grpMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMapa.Location = New System.Drawing.Point(0, 0)
        Me.grpMapa.LookAndFeel.SkinName = "Office 2013"
        Me.grpMapa.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpMapa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpMapa.Name = "grpMapa"
        Me.grpMapa.Size = New System.Drawing.Size(467, 797)
        Me.grpMapa.TabIndex = 1
        '
        'pcFiltros
        '
        Me.pcFiltros.Appearance.BackColor = System.Drawing.Color.White
        Me.pcFiltros.Appearance.Options.UseBackColor = True
        Me.pcFiltros.Controls.Add(Me.UC_SeleccionDR1)
        Me.pcFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pcFiltros.Location = New System.Drawing.Point(2, 26)
        Me.pcFiltros.LookAndFeel.SkinName = "DevExpress Dark Style"
        Me.pcFiltros.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pcFiltros.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pcFiltros.Name = "pcFiltros"
        Me.pcFiltros.Size = New System.Drawing.Size(463, 769)
        Me.pcFiltros.TabIndex = 8
        Me.pcFiltros.Visible = False
        '
        'UC_SeleccionDR1
        '
        Me.UC_SeleccionDR1.Location = New System.Drawing.Point(-5, 59)
        Me.UC_SeleccionDR1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.UC_SeleccionDR1.Name = "UC_SeleccionDR1"
        Me.UC_SeleccionDR1.Size = New System.Drawing.Size(1216, 620)
        Me.UC_SeleccionDR1.TabIndex = 0
        Me.UC_SeleccionDR1.Visible = False
        '
        'bntLider
        '
        Me.bntLider.Location = New System.Drawing.Point(646, 404)
        Me.bntLider.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.bntLider.Name = "bntLider"
        Me.bntLider.Size = New System.Drawing.Size(251, 59)
        Me.bntLider.TabIndex = 7
        Me.bntLider.Text = "Lider provincial              " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Grupos, Marcas)"
        Me.bntLider.Visible = False
        '
        'btnDato
        '
        Me.btnDato.Location = New System.Drawing.Point(273, 404)
        Me.btnDato.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDato.Name = "btnDato"
        Me.btnDato.Size = New System.Drawing.Size(251, 59)
        Me.btnDato.TabIndex = 6
        Me.btnDato.Text = "Mercado, Segmento, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Subsegmento, Grupos," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Marcas"
        Me.btnDato.Visible = False
        '
        'lbSender
        '
        Me.lbSender.Location = New System.Drawing.Point(449, 180)
        Me.lbSender.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbSender.Name = "lbSender"
        Me.lbSender.Size = New System.Drawing.Size(78, 16)
        Me.lbSender.TabIndex = 5
        Me.lbSender.Text = "LabelControl2"
        Me.lbSender.Visible = False
        '
        'lbSenderOwner
        '
        Me.lbSenderOwner.Location = New System.Drawing.Point(449, 155)
        Me.lbSenderOwner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbSenderOwner.Name = "lbSenderOwner"
        Me.lbSenderOwner.Size = New System.Drawing.Size(78, 16)
        Me.lbSenderOwner.TabIndex = 4
        Me.lbSenderOwner.Text = "LabelControl1"
        Me.lbSenderOwner.Visible = False
        '
        'GbRed
        '
        Me.GbRed.Location = New System.Drawing.Point(478, 50)
        Me.GbRed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GbRed.Name = "GbRed"
        Me.GbRed.Size = New System.Drawing.Size(162, 54)
        Me.GbRed.TabIndex = 2
        Me.GbRed.Text = "Elija una red"
        Me.GbRed.Visible = False
        '
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.ImageList = Me.ImageCollection1
        Me.MapCtrl.Location = New System.Drawing.Point(2, 26)
        Me.MapCtrl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.BackgroundStyle.Fill = System.Drawing.Color.Transparent
        Me.MapCtrl.NavigationPanelOptions.Height = 40
        Me.MapCtrl.NavigationPanelOptions.HotTrackedItemStyle.Fill = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MapCtrl.NavigationPanelOptions.ShowCoordinates = False
        Me.MapCtrl.NavigationPanelOptions.ShowKilometersScale = False
        Me.MapCtrl.NavigationPanelOptions.ShowMilesScale = False
        Me.MapCtrl.NavigationPanelOptions.ShowScrollButtons = False
        Me.MapCtrl.Size = New System.Drawing.Size(463, 769)
        Me.MapCtrl.TabIndex = 9
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(40, 40)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Logo_Abarth.png")
        Me.ImageCollection1.Images.SetKeyName(1, "Logo_Alfa Romeo.png")
        Me.ImageCollection1.Images.SetKeyName(2, "Logo_Aston Martin.png")
        Me.ImageCollection1.Images.SetKeyName(3, "Logo_Valvivia.png")
        Me.ImageCollection1.Images.SetKeyName(4, "Logo_Bentley.png")
        Me.ImageCollection1.Images.SetKeyName(5, "Logo_BMW.png")
        Me.ImageCollection1.Images.SetKeyName(6, "Logo_BYD.png")
        Me.ImageCollection1.Images.SetKeyName(7, "Logo_Cadillac.png")
        Me.ImageCollection1.Images.SetKeyName(8, "Logo_Chevrolet.png")
        Me.ImageCollection1.Images.SetKeyName(9, "Logo_Chrysler.png")
        Me.ImageCollection1.Images.SetKeyName(10, "Logo_Citroën.png")
        Me.ImageCollection1.Images.SetKeyName(11, "Logo_Dacia.png")
        Me.ImageCollection1.Images.SetKeyName(12, "Logo_DAF.png")
        Me.ImageCollection1.Images.SetKeyName(13, "Logo_Daihatsu.png")
        Me.ImageCollection1.Images.SetKeyName(14, "Logo_Dodge.png")
        Me.ImageCollection1.Images.SetKeyName(15, "Logo_Ferrari.png")
        Me.ImageCollection1.Images.SetKeyName(16, "Logo_Fiat.png")
        Me.ImageCollection1.Images.SetKeyName(17, "Logo_Ford.png")
        Me.ImageCollection1.Images.SetKeyName(18, "Logo_Harley.png")
        Me.ImageCollection1.Images.SetKeyName(19, "Logo_Honda.png")
        Me.ImageCollection1.Images.SetKeyName(20, "Logo_Hummer.png")
        Me.ImageCollection1.Images.SetKeyName(21, "Logo_Hyundai.png")
        Me.ImageCollection1.Images.SetKeyName(22, "Logo_Infiniti.png")
        Me.ImageCollection1.Images.SetKeyName(23, "Logo_Isuzu.png")
        Me.ImageCollection1.Images.SetKeyName(24, "Logo_Iveco.png")
        Me.ImageCollection1.Images.SetKeyName(25, "Logo_Jaguar.png")
        Me.ImageCollection1.Images.SetKeyName(26, "Logo_Jeep.png")
        Me.ImageCollection1.Images.SetKeyName(27, "Logo_Kawasaki.jpg")
        Me.ImageCollection1.Images.SetKeyName(28, "Logo_KTM.jpg")
        Me.ImageCollection1.Images.SetKeyName(29, "Logo_kymco.png")
        Me.ImageCollection1.Images.SetKeyName(30, "Logo_Lada.png")
        Me.ImageCollection1.Images.SetKeyName(31, "Logo_Lamborghini.png")
        Me.ImageCollection1.Images.SetKeyName(32, "Logo_Lancia.png")
        Me.ImageCollection1.Images.SetKeyName(33, "Logo_Land Rover.png")
        Me.ImageCollection1.Images.SetKeyName(34, "Logo_Lexus.png")
        Me.ImageCollection1.Images.SetKeyName(35, "Logo_Lotus.png")
        Me.ImageCollection1.Images.SetKeyName(36, "Logo_Mahindra.png")
        Me.ImageCollection1.Images.SetKeyName(37, "Logo_Maserati.png")
        Me.ImageCollection1.Images.SetKeyName(38, "Logo_Maybach.png")
        Me.ImageCollection1.Images.SetKeyName(39, "Logo_Mazda.png")
        Me.ImageCollection1.Images.SetKeyName(40, "Logo_McLaren.png")
        Me.ImageCollection1.Images.SetKeyName(41, "Logo_Mercedes.png")
        Me.ImageCollection1.Images.SetKeyName(42, "Logo_MG.png")
        Me.ImageCollection1.Images.SetKeyName(43, "Logo_Mini.png")
        Me.ImageCollection1.Images.SetKeyName(44, "Logo_Mitsubishi.png")
        Me.ImageCollection1.Images.SetKeyName(45, "Logo_Nissan.png")
        Me.ImageCollection1.Images.SetKeyName(46, "Logo_Oldsmobil.png")
        Me.ImageCollection1.Images.SetKeyName(47, "Logo_Opel.png")
        Me.ImageCollection1.Images.SetKeyName(48, "Logo_Peugeot.png")
        Me.ImageCollection1.Images.SetKeyName(49, "Logo_Piaggio.png")
        Me.ImageCollection1.Images.SetKeyName(50, "Logo_Pontiac.png")
        Me.ImageCollection1.Images.SetKeyName(51, "Logo_Porsche.png")
        Me.ImageCollection1.Images.SetKeyName(52, "Logo_Renault.png")
        Me.ImageCollection1.Images.SetKeyName(53, "Logo_Rolls-Royce.png")
        Me.ImageCollection1.Images.SetKeyName(54, "Logo_Rover.png")
        Me.ImageCollection1.Images.SetKeyName(55, "Logo_Saab.png")
        Me.ImageCollection1.Images.SetKeyName(56, "Logo_Seat.png")
        Me.ImageCollection1.Images.SetKeyName(57, "Logo_Skoda.png")
        Me.ImageCollection1.Images.SetKeyName(58, "Logo_Smart.png")
        Me.ImageCollection1.Images.SetKeyName(59, "Logo_SsangYong.png")
        Me.ImageCollection1.Images.SetKeyName(60, "Logo_Subaru.png")
        Me.ImageCollection1.Images.SetKeyName(61, "Logo_Suzuki.png")
        Me.ImageCollection1.Images.SetKeyName(62, "Logo_Tata.png")
        Me.ImageCollection1.Images.SetKeyName(63, "Logo_Tesla.png")
        Me.ImageCollection1.Images.SetKeyName(64, "Logo_Toyota.png")
        Me.ImageCollection1.Images.SetKeyName(65, "Logo_Triumph.png")
        Me.ImageCollection1.Images.SetKeyName(66, "Logo_Volkswagen.png")
        Me.ImageCollection1.Images.SetKeyName(67, "Logo_Volvo.png")
        Me.ImageCollection1.Images.SetKeyName(68, "Logo_Westfield.png")
        Me.ImageCollection1.Images.SetKeyName(69, "Logo_Yamaha.png")
        Me.ImageCollection1.Images.SetKeyName(70, "PushPinAzul.png")
        Me.ImageCollection1.Images.SetKeyName(71, "Logo_Kia Motors.png")
        Me.ImageCollection1.Images.SetKeyName(72, "Logo_CUPRA.png")
        '
        'DockFiltrosParque
        '
        Me.DockFiltrosParque.Controls.Add(Me.ControlContainer2)
        Me.DockFiltrosParque.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockFiltrosParque.ID = New System.Guid("759e43ae-8da0-4b7f-968c-e4d92fa68d1a")
        Me.DockFiltrosParque.Location = New System.Drawing.Point(0, 49)
        Me.DockFiltrosParque.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DockFiltrosParque.Name = "DockFiltrosParque"
        Me.DockFiltrosParque.OriginalSize = New System.Drawing.Size(433, 200)
        Me.DockFiltrosParque.Size = New System.Drawing.Size(433, 832)
        Me.DockFiltrosParque.Text = "Parque"
        '
        'ControlContainer2
        '
        Me.ControlContainer2.Controls.Add(Me.PanelParque)
        Me.ControlContainer2.Location = New System.Drawing.Point(4, 32)
        Me.ControlContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlContainer2.Name = "ControlContainer2"
        Me.ControlContainer2.Size = New System.Drawing.Size(423, 796)
        Me.ControlContainer2.TabIndex = 0
        '
        'PanelParque
        '
        Me.PanelParque.Controls.Add(Me.PanelControl2)
        Me.PanelParque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelParque.Location = New System.Drawing.Point(0, 0)
        Me.PanelParque.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelParque.Name = "PanelParque"
        Me.PanelParque.Size = New System.Drawing.Size(423, 796)
        Me.PanelParque.TabIndex = 0
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.UC_FiltrosParque1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(419, 792)
        Me.PanelControl2.TabIndex = 0
        '
        'UC_FiltrosParque1
        '
        Me.UC_FiltrosParque1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_FiltrosParque1.Location = New System.Drawing.Point(2, 2)
        Me.UC_FiltrosParque1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.UC_FiltrosParque1.Name = "UC_FiltrosParque1"
        Me.UC_FiltrosParque1.Size = New System.Drawing.Size(415, 788)
        Me.UC_FiltrosParque1.TabIndex = 0
        '
        'panelContainer1
        '
        Me.panelContainer1.Controls.Add(Me.DockLiderProvincial)
        Me.panelContainer1.Controls.Add(Me.DockPivotGrid)
        Me.panelContainer1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.panelContainer1.ID = New System.Guid("89731cc4-2a2f-461f-9a45-82b6b64759ef")
        Me.panelContainer1.Location = New System.Drawing.Point(433, 49)
        Me.panelContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.panelContainer1.Name = "panelContainer1"
        Me.panelContainer1.OriginalSize = New System.Drawing.Size(307, 200)
        Me.panelContainer1.Size = New System.Drawing.Size(307, 832)
        Me.panelContainer1.Text = "panelContainer1"
        '
        'DockLiderProvincial
        '
        Me.DockLiderProvincial.Controls.Add(Me.ControlContainer3)
        Me.DockLiderProvincial.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockLiderProvincial.ID = New System.Guid("4cf72fde-c690-4a53-b419-37158e8a58f6")
        Me.DockLiderProvincial.Location = New System.Drawing.Point(0, 0)
        Me.DockLiderProvincial.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DockLiderProvincial.Name = "DockLiderProvincial"
        Me.DockLiderProvincial.OriginalSize = New System.Drawing.Size(358, 416)
        Me.DockLiderProvincial.Size = New System.Drawing.Size(307, 416)
        Me.DockLiderProvincial.Text = "Lider Provincial"
        '
        'ControlContainer3
        '
        Me.ControlContainer3.Controls.Add(Me.UC_LiderProvincial1)
        Me.ControlContainer3.Location = New System.Drawing.Point(4, 32)
        Me.ControlContainer3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlContainer3.Name = "ControlContainer3"
        Me.ControlContainer3.Size = New System.Drawing.Size(297, 378)
        Me.ControlContainer3.TabIndex = 0
        '
        'UC_LiderProvincial1
        '
        Me.UC_LiderProvincial1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_LiderProvincial1.Location = New System.Drawing.Point(0, 0)
        Me.UC_LiderProvincial1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.UC_LiderProvincial1.Name = "UC_LiderProvincial1"
        Me.UC_LiderProvincial1.Size = New System.Drawing.Size(297, 378)
        Me.UC_LiderProvincial1.TabIndex = 0
        '
        'DockPivotGrid
        '
        Me.DockPivotGrid.Controls.Add(Me.ControlContainer4)
        Me.DockPivotGrid.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockPivotGrid.ID = New System.Guid("95550cef-2d2d-41ed-a1ab-9b6204e784b8")
        Me.DockPivotGrid.Location = New System.Drawing.Point(0, 416)
        Me.DockPivotGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DockPivotGrid.Name = "DockPivotGrid"
        Me.DockPivotGrid.OriginalSize = New System.Drawing.Size(358, 416)
        Me.DockPivotGrid.Size = New System.Drawing.Size(307, 416)
        Me.DockPivotGrid.Text = "Grid de datos"
        '
        'ControlContainer4
        '
        Me.ControlContainer4.Controls.Add(Me.PanelPivotCtrl)
        Me.ControlContainer4.Location = New System.Drawing.Point(4, 32)
        Me.ControlContainer4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlContainer4.Name = "ControlContainer4"
        Me.ControlContainer4.Size = New System.Drawing.Size(297, 380)
        Me.ControlContainer4.TabIndex = 0
        '
        'PanelPivotCtrl
        '
        Me.PanelPivotCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPivotCtrl.Location = New System.Drawing.Point(0, 0)
        Me.PanelPivotCtrl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelPivotCtrl.Name = "PanelPivotCtrl"
        Me.PanelPivotCtrl.Size = New System.Drawing.Size(297, 380)
        Me.PanelPivotCtrl.TabIndex = 0
        '
        'Image24
        '
        Me.Image24.ImageStream = CType(resources.GetObject("Image24.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image24.TransparentColor = System.Drawing.Color.Transparent
        Me.Image24.Images.SetKeyName(0, "excel _2.png")
        Me.Image24.Images.SetKeyName(1, "blue-folder-horizontal-open.png")
        Me.Image24.Images.SetKeyName(2, "disk-black.png")
        Me.Image24.Images.SetKeyName(3, "printer.png")
        Me.Image24.Images.SetKeyName(4, "System-Internet-Search.png")
        Me.Image24.Images.SetKeyName(5, "push-pin_yellow_24.png")
        Me.Image24.Images.SetKeyName(6, "Windows-View-Detail.png")
        Me.Image24.Images.SetKeyName(7, "Misc-Map-2.png")
        Me.Image24.Images.SetKeyName(8, "PushPins.png")
        Me.Image24.Images.SetKeyName(9, "new.ico")
        Me.Image24.Images.SetKeyName(10, "PushPins2.png")
        '
        'btnAbrir
        '
        Me.btnAbrir.Caption = "Abrir"
        Me.btnAbrir.Id = 0
        Me.btnAbrir.ImageOptions.ImageIndex = 1
        Me.btnAbrir.Name = "btnAbrir"
        '
        'btnGrabar
        '
        Me.btnGrabar.Caption = "Grabar"
        Me.btnGrabar.Id = 1
        Me.btnGrabar.ImageOptions.ImageIndex = 2
        Me.btnGrabar.Name = "btnGrabar"
        '
        'btnImprimir
        '
        Me.btnImprimir.Caption = "Imprimir"
        Me.btnImprimir.Id = 2
        Me.btnImprimir.ImageOptions.ImageIndex = 3
        Me.btnImprimir.Name = "btnImprimir"
        '
        'btnLeyenda
        '
        Me.btnLeyenda.Caption = "Leyenda"
        Me.btnLeyenda.Id = 3
        Me.btnLeyenda.ImageOptions.ImageIndex = 6
        Me.btnLeyenda.Name = "btnLeyenda"
        '
        'btnPlanearRuta
        '
        Me.btnPlanearRuta.Caption = "PlanearRuta"
        Me.btnPlanearRuta.Id = 4
        Me.btnPlanearRuta.ImageOptions.ImageIndex = 7
        Me.btnPlanearRuta.Name = "btnPlanearRuta"
        '
        'btnBuscarLugaresCercanos
        '
        Me.btnBuscarLugaresCercanos.Caption = "Lugares cercanos"
        Me.btnBuscarLugaresCercanos.Id = 5
        Me.btnBuscarLugaresCercanos.ImageOptions.ImageIndex = 4
        Me.btnBuscarLugaresCercanos.Name = "btnBuscarLugaresCercanos"
        '
        'btnMostrarOcultarIndicaciones
        '
        Me.btnMostrarOcultarIndicaciones.Caption = "Indicaciones"
        Me.btnMostrarOcultarIndicaciones.Id = 6
        Me.btnMostrarOcultarIndicaciones.ImageOptions.ImageIndex = 9
        Me.btnMostrarOcultarIndicaciones.Name = "btnMostrarOcultarIndicaciones"
        '
        'btnExportarExcel
        '
        Me.btnExportarExcel.Caption = "Excel"
        Me.btnExportarExcel.Id = 7
        Me.btnExportarExcel.ImageOptions.ImageIndex = 0
        Me.btnExportarExcel.Name = "btnExportarExcel"
        '
        'btnPushPin
        '
        Me.btnPushPin.Caption = "PushPin"
        Me.btnPushPin.Id = 8
        Me.btnPushPin.ImageOptions.ImageIndex = 5
        Me.btnPushPin.Name = "btnPushPin"
        '
        'btnPushPinCompetencia
        '
        Me.btnPushPinCompetencia.Caption = "PPCompetencia"
        Me.btnPushPinCompetencia.Id = 9
        Me.btnPushPinCompetencia.ImageOptions.ImageIndex = 10
        Me.btnPushPinCompetencia.Name = "btnPushPinCompetencia"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.Size = New System.Drawing.Size(61, 4)
        '
        'tnpMenu
        '
        Me.tnpMenu.Buttons.Add(Me.NavFiltros)
        Me.tnpMenu.Buttons.Add(Me.btnLiderProvincial)
        Me.tnpMenu.Buttons.Add(Me.btnRedActual)
        Me.tnpMenu.Buttons.Add(Me.btnInicializar)
        Me.tnpMenu.Buttons.Add(Me.TileNavPin)
        Me.tnpMenu.Buttons.Add(Me.NavTramos)
        Me.tnpMenu.Buttons.Add(Me.TileNavOpc)
        Me.tnpMenu.Buttons.Add(Me.btnPrintMapa)
        Me.tnpMenu.Buttons.Add(Me.TileNavTerritorios)
        Me.tnpMenu.DefaultCategory.Name = "TileNavCategory1"
        Me.tnpMenu.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.tnpMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.tnpMenu.Location = New System.Drawing.Point(0, 0)
        Me.tnpMenu.LookAndFeel.SkinName = "Office 2013"
        Me.tnpMenu.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tnpMenu.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tnpMenu.Name = "tnpMenu"
        Me.tnpMenu.Size = New System.Drawing.Size(1213, 49)
        Me.tnpMenu.TabIndex = 9
        Me.tnpMenu.Text = "TileNavPane1"
        '
        'NavFiltros
        '
        Me.NavFiltros.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavFiltros.Caption = "Selección de datos"
        Me.NavFiltros.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavFiltros.ImageOptions.Image = My.Resources.Resources.ic_map_black_24dp
        Me.NavFiltros.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.NavVN, Me.NavParque})
        Me.NavFiltros.Name = "NavFiltros"
        Me.NavFiltros.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'NavVN
        '
        Me.NavVN.Caption = "VN"
        Me.NavVN.Name = "NavVN"
        Me.NavVN.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavVN.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.ImageOptions.Image = My.Resources.Resources.ic_map_black_18dp
        TileItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement1.Text = "Matriculaciones"
        Me.NavVN.Tile.Elements.Add(TileItemElement1)
        Me.NavVN.Tile.Name = "TileBarItem1"
        '
        'NavParque
        '
        Me.NavParque.Caption = "Parque"
        Me.NavParque.Name = "NavParque"
        Me.NavParque.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavParque.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.ImageOptions.Image = My.Resources.Resources.ic_map_black_18dp
        TileItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement2.Text = "Parque"
        Me.NavParque.Tile.Elements.Add(TileItemElement2)
        Me.NavParque.Tile.Name = "TileBarItem2"
        '
        'btnLiderProvincial
        '
        Me.btnLiderProvincial.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnLiderProvincial.Caption = "Lider Geográfico"
        Me.btnLiderProvincial.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnLiderProvincial.ImageOptions.Image = My.Resources.Resources.ic_looks_one_black_24dp
        Me.btnLiderProvincial.Name = "btnLiderProvincial"
        '
        'btnRedActual
        '
        Me.btnRedActual.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnRedActual.Caption = "RED: "
        Me.btnRedActual.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnRedActual.ImageOptions.Image = My.Resources.Resources.ic_select_all_black_24dp
        Me.btnRedActual.Name = "btnRedActual"
        '
        'btnInicializar
        '
        Me.btnInicializar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnInicializar.Caption = "Inicializar"
        Me.btnInicializar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnInicializar.ImageOptions.Image = My.Resources.Resources.ic_clear_all_black_24dp
        Me.btnInicializar.Name = "btnInicializar"
        '
        'TileNavPin
        '
        Me.TileNavPin.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavPin.Caption = Nothing
        Me.TileNavPin.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavPin.ImageOptions.Image = My.Resources.Resources.ic_pin_drop_black_24dp
        Me.TileNavPin.Name = "TileNavPin"
        '
        'NavTramos
        '
        Me.NavTramos.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavTramos.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.NavTramos.AppearanceHovered.Options.UseBackColor = True
        Me.NavTramos.Caption = Nothing
        Me.NavTramos.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavTramos.ImageOptions.Image = My.Resources.Resources.ic_format_color_fill_black_24dp
        Me.NavTramos.Name = "NavTramos"
        ToolTipTitleItem1.Text = "Editar Tramos y Colores"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Seleccionar los tramos y los " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "colores correspondientes a cada " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "uno de los tramos."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.NavTramos.SuperTip = SuperToolTip1
        '
        'TileNavOpc
        '
        Me.TileNavOpc.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavOpc.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TileNavOpc.AppearanceHovered.Options.UseBackColor = True
        Me.TileNavOpc.Caption = ""
        Me.TileNavOpc.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavOpc.ImageOptions.Image = My.Resources.Resources.ic_view_quilt_black_24dp
        Me.TileNavOpc.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.OpcLeyenda, Me.OpcPlanear, Me.OpcBuscar, Me.OpcIndicadores, Me.TileNavItem1, Me.OpcExcel})
        Me.TileNavOpc.Name = "TileNavOpc"
        Me.TileNavOpc.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'OpcLeyenda
        '
        Me.OpcLeyenda.Caption = "Leyenda"
        Me.OpcLeyenda.Name = "OpcLeyenda"
        Me.OpcLeyenda.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcLeyenda.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.OpcLeyenda.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Character
        Me.OpcLeyenda.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement7.Text = "Leyenda"
        Me.OpcLeyenda.Tile.Elements.Add(TileItemElement7)
        Me.OpcLeyenda.Tile.Name = "TileBarItem1"
        '
        'OpcPlanear
        '
        Me.OpcPlanear.Caption = "Planear Ruta"
        Me.OpcPlanear.Name = "OpcPlanear"
        Me.OpcPlanear.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcPlanear.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement8.Text = "Planear Ruta"
        Me.OpcPlanear.Tile.Elements.Add(TileItemElement8)
        Me.OpcPlanear.Tile.Name = "TileBarItem2"
        Me.OpcPlanear.Tile.Visible = False
        Me.OpcPlanear.Visible = False
        '
        'OpcBuscar
        '
        Me.OpcBuscar.Caption = "TileNavItem3"
        Me.OpcBuscar.Name = "OpcBuscar"
        Me.OpcBuscar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcBuscar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement9.Text = "Buscar lugares cerca"
        Me.OpcBuscar.Tile.Elements.Add(TileItemElement9)
        Me.OpcBuscar.Tile.Name = "TileBarItem3"
        Me.OpcBuscar.Tile.Visible = False
        Me.OpcBuscar.Visible = False
        '
        'OpcIndicadores
        '
        Me.OpcIndicadores.Caption = "Mostrar Indicadores"
        Me.OpcIndicadores.Name = "OpcIndicadores"
        Me.OpcIndicadores.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcIndicadores.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement13.Text = "Mostrar Indicadores"
        Me.OpcIndicadores.Tile.Elements.Add(TileItemElement13)
        Me.OpcIndicadores.Tile.Name = "TileBarItem1"
        '
        'TileNavItem1
        '
        Me.TileNavItem1.Caption = "TileNavItem1"
        Me.TileNavItem1.Name = "TileNavItem1"
        Me.TileNavItem1.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.btnGreen, Me.btnYellow, Me.BtnRed})
        Me.TileNavItem1.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement14.Text = "Colores de selección"
        Me.TileNavItem1.Tile.Elements.Add(TileItemElement14)
        Me.TileNavItem1.Tile.Name = "btnColors"
        '
        'btnGreen
        '
        Me.btnGreen.Caption = "TileNavSubItem1"
        Me.btnGreen.Name = "btnGreen"
        Me.btnGreen.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnGreen.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.btnGreen.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement15.Text = "Verde"
        Me.btnGreen.Tile.Elements.Add(TileItemElement15)
        Me.btnGreen.Tile.Name = "btnVerde"
        '
        'btnYellow
        '
        Me.btnYellow.Caption = "TileNavSubItem2"
        Me.btnYellow.Name = "btnYellow"
        Me.btnYellow.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.Gold
        Me.btnYellow.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.btnYellow.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnYellow.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnYellow.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement17.Text = "Amarillo"
        Me.btnYellow.Tile.Elements.Add(TileItemElement17)
        Me.btnYellow.Tile.Name = "btnAmarillo"
        '
        'BtnRed
        '
        Me.BtnRed.Caption = "TileNavSubItem3"
        Me.BtnRed.Name = "BtnRed"
        Me.BtnRed.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.Coral
        Me.BtnRed.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.BtnRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement18.Text = "Rojo"
        Me.BtnRed.Tile.Elements.Add(TileItemElement18)
        Me.BtnRed.Tile.Name = "btnRojo"
        '
        'OpcExcel
        '
        Me.OpcExcel.Caption = "TileNavItem4"
        Me.OpcExcel.Name = "OpcExcel"
        Me.OpcExcel.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcExcel.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement19.Text = "Exportar a Excel"
        Me.OpcExcel.Tile.Elements.Add(TileItemElement19)
        Me.OpcExcel.Tile.Name = "TileBarItem4"
        Me.OpcExcel.Tile.Visible = False
        Me.OpcExcel.Visible = False
        '
        'btnPrintMapa
        '
        Me.btnPrintMapa.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnPrintMapa.Caption = Nothing
        Me.btnPrintMapa.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPrintMapa.ImageOptions.Image = My.Resources.Resources.ic_print_black_24dp
        Me.btnPrintMapa.Name = "btnPrintMapa"
        '
        'TileNavTerritorios
        '
        Me.TileNavTerritorios.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavTerritorios.Caption = "Territorios"
        Me.TileNavTerritorios.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavTerritorios.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        Me.TileNavTerritorios.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.territorioBing, Me.territorioProvincias, Me.territorioCPs, Me.territorioRegiones, Me.territorioZonas, Me.territorioConcesiones, Me.territorioPuntosDeVenta})
        Me.TileNavTerritorios.Name = "TileNavTerritorios"
        Me.TileNavTerritorios.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'territorioBing
        '
        Me.territorioBing.Caption = "Capa de Bing"
        Me.territorioBing.Name = "territorioBing"
        Me.territorioBing.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioBing.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement20.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement20.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement20.Text = "Capa de Bing"
        Me.territorioBing.Tile.Elements.Add(TileItemElement20)
        Me.territorioBing.Tile.Name = "TileBarItem1"
        '
        'territorioProvincias
        '
        Me.territorioProvincias.Caption = "Provincias"
        Me.territorioProvincias.Name = "territorioProvincias"
        Me.territorioProvincias.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioProvincias.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement24.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement24.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement24.Text = "Provincias"
        Me.territorioProvincias.Tile.Elements.Add(TileItemElement24)
        Me.territorioProvincias.Tile.Name = "TileBarItem2"
        '
        'territorioCPs
        '
        Me.territorioCPs.Caption = "Códigos Postales"
        Me.territorioCPs.Name = "territorioCPs"
        Me.territorioCPs.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioCPs.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement25.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement25.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement25.Text = "Códigos Postales"
        Me.territorioCPs.Tile.Elements.Add(TileItemElement25)
        Me.territorioCPs.Tile.Name = "TileBarItem3"
        '
        'territorioRegiones
        '
        Me.territorioRegiones.Caption = "Regiones"
        Me.territorioRegiones.Name = "territorioRegiones"
        Me.territorioRegiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioRegiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement26.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement26.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement26.Text = "Regiones"
        Me.territorioRegiones.Tile.Elements.Add(TileItemElement26)
        Me.territorioRegiones.Tile.Name = "TileBarItem4"
        '
        'territorioZonas
        '
        Me.territorioZonas.Caption = "Zonas"
        Me.territorioZonas.Name = "territorioZonas"
        Me.territorioZonas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioZonas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement27.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement27.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement27.Text = "Zonas"
        Me.territorioZonas.Tile.Elements.Add(TileItemElement27)
        Me.territorioZonas.Tile.Name = "TileBarItem1"
        '
        'territorioConcesiones
        '
        Me.territorioConcesiones.Caption = "Concesiones"
        Me.territorioConcesiones.Name = "territorioConcesiones"
        Me.territorioConcesiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioConcesiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement21.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement21.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement21.Text = "Concesiones"
        Me.territorioConcesiones.Tile.Elements.Add(TileItemElement21)
        Me.territorioConcesiones.Tile.Name = "TileBarItem2"
        '
        'territorioPuntosDeVenta
        '
        Me.territorioPuntosDeVenta.Caption = "Puntos de Venta"
        Me.territorioPuntosDeVenta.Name = "territorioPuntosDeVenta"
        Me.territorioPuntosDeVenta.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioPuntosDeVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement22.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement22.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement22.Text = "Puntos de Venta"
        Me.territorioPuntosDeVenta.Tile.Elements.Add(TileItemElement22)
        Me.territorioPuntosDeVenta.Tile.Name = "TileBarItem3"
        '
        'DocumentManager1
        '
        Me.DocumentManager1.ContainerControl = Me
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.DocumentGroupProperties.CloseTabOnMiddleClick = DevExpress.XtraTabbedMdi.CloseTabOnMiddleClick.OnMouseUp
        Me.TabbedView1.DocumentGroupProperties.ShowDocumentSelectorButton = False
        Me.TabbedView1.DocumentGroups.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup() {Me.DocumentGroup1})
        Me.TabbedView1.DocumentProperties.AllowClose = False
        Me.TabbedView1.Documents.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseDocument() {Me.Document1})
        DockingContainer1.Element = Me.DocumentGroup1
        Me.TabbedView1.RootContainer.Nodes.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer() {DockingContainer1})
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(200, 100)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'MapaTartaCuotas
        '
        Me.MapaTartaCuotas.Caption = "Tarta + Cuotas"
        Me.MapaTartaCuotas.Name = "MapaTartaCuotas"
        Me.MapaTartaCuotas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaTartaCuotas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement28.Text = "Tarta + Cuotas"
        Me.MapaTartaCuotas.Tile.Elements.Add(TileItemElement28)
        Me.MapaTartaCuotas.Tile.Name = "TileBarItem3"
        Me.MapaTartaCuotas.Tile.Visible = False
        Me.MapaTartaCuotas.Visible = False
        '
        'TileNavMapa
        '
        Me.TileNavMapa.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TileNavMapa.Appearance.Options.UseBackColor = True
        Me.TileNavMapa.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TileNavMapa.AppearanceHovered.Options.UseBackColor = True
        Me.TileNavMapa.Caption = "Tipo de Mapa"
        Me.TileNavMapa.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavMapa.ImageOptions.Image = CType(resources.GetObject("TileNavMapa.ImageOptions.Image"), System.Drawing.Image)
        Me.TileNavMapa.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.MapaMatr, Me.MapaTartaMatr, Me.MapaCuotas, Me.MapaTartaCuotas})
        Me.TileNavMapa.Name = "TileNavMapa"
        Me.TileNavMapa.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'MapaMatr
        '
        Me.MapaMatr.Caption = "Matriculaciones"
        Me.MapaMatr.Name = "MapaMatr"
        Me.MapaMatr.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaMatr.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement23.Text = "Matriculaciones"
        Me.MapaMatr.Tile.Elements.Add(TileItemElement23)
        Me.MapaMatr.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.MapaMatr.Tile.Name = "TileBarItem1"
        '
        'MapaTartaMatr
        '
        Me.MapaTartaMatr.Caption = "Tarta + Matriculaciones"
        Me.MapaTartaMatr.Name = "MapaTartaMatr"
        Me.MapaTartaMatr.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaTartaMatr.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement11.Text = "Tarta + Matriculaciones"
        Me.MapaTartaMatr.Tile.Elements.Add(TileItemElement11)
        Me.MapaTartaMatr.Tile.Name = "TileBarItem1"
        Me.MapaTartaMatr.Tile.Visible = False
        Me.MapaTartaMatr.Visible = False
        '
        'MapaCuotas
        '
        Me.MapaCuotas.Caption = "Cuotas"
        Me.MapaCuotas.Name = "MapaCuotas"
        Me.MapaCuotas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaCuotas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement12.Text = "Cuotas"
        Me.MapaCuotas.Tile.Elements.Add(TileItemElement12)
        Me.MapaCuotas.Tile.Name = "TileBarItem2"
        Me.MapaCuotas.Visible = False
        '
        'frmMapas
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1213, 881)
        Me.Controls.Add(Me.panelContainer1)
        Me.Controls.Add(Me.DockFiltrosParque)
        Me.Controls.Add(Me.tnpMenu)
        Me.Controls.Add(Me.DockPushPin)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmMapas.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMapas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mapas"
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPushPin.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.DockMapa.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.DockPanel1_Container.PerformLayout()
        CType(Me.grpMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMapa.ResumeLayout(False)
        Me.grpMapa.PerformLayout()
        CType(Me.pcFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcFiltros.ResumeLayout(False)
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockFiltrosParque.ResumeLayout(False)
        Me.ControlContainer2.ResumeLayout(False)
        CType(Me.PanelParque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelParque.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.panelContainer1.ResumeLayout(False)
        Me.DockLiderProvincial.ResumeLayout(False)
        Me.ControlContainer3.ResumeLayout(False)
        Me.DockPivotGrid.ResumeLayout(False)
        Me.ControlContainer4.ResumeLayout(False)
        CType(Me.PanelPivotCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
