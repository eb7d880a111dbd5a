<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_MapaEficiencia
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserC_MapaEficiencia))
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement10 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement16 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.Image24 = New System.Windows.Forms.ImageList(Me.components)
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tnpMenu = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.btnInicializar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavPin = New DevExpress.XtraBars.Navigation.NavButton()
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
        Me.TileNavTerritorios = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.territorioBing = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioProvincias = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioCPs = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioRegiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioZonas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioConcesiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.territorioPuntosDeVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPushPin = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.UC_PushPin1 = New ZENVORIO.UC_PushPin()
        Me.dockMapa = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPushPin.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.dockMapa.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.Location = New System.Drawing.Point(0, 0)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.Visible = False
        Me.MapCtrl.Size = New System.Drawing.Size(592, 582)
        Me.MapCtrl.TabIndex = 135
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection2.Images.SetKeyName(0, "LOGO_NoEficientes.png")
        Me.ImageCollection2.Images.SetKeyName(1, "LOGO_Eficientes.png")
        '
        'tnpMenu
        '
        Me.tnpMenu.Buttons.Add(Me.btnInicializar)
        Me.tnpMenu.Buttons.Add(Me.TileNavPin)
        Me.tnpMenu.Buttons.Add(Me.TileNavOpc)
        Me.tnpMenu.Buttons.Add(Me.TileNavTerritorios)
        '
        '
        '
        Me.tnpMenu.DefaultCategory.Name = "TileNavCategory1"
        Me.tnpMenu.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.tnpMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.tnpMenu.Location = New System.Drawing.Point(0, 0)
        Me.tnpMenu.LookAndFeel.SkinName = "Office 2013"
        Me.tnpMenu.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tnpMenu.Name = "tnpMenu"
        Me.tnpMenu.Size = New System.Drawing.Size(925, 40)
        Me.tnpMenu.TabIndex = 136
        Me.tnpMenu.Text = "TileNavPane1"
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
        TileItemElement1.Text = "Leyenda"
        Me.OpcLeyenda.Tile.Elements.Add(TileItemElement1)
        Me.OpcLeyenda.Tile.Name = "TileBarItem1"
        '
        'OpcPlanear
        '
        Me.OpcPlanear.Caption = "Planear Ruta"
        Me.OpcPlanear.Name = "OpcPlanear"
        Me.OpcPlanear.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcPlanear.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Text = "Planear Ruta"
        Me.OpcPlanear.Tile.Elements.Add(TileItemElement2)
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
        TileItemElement3.Text = "Buscar lugares cerca"
        Me.OpcBuscar.Tile.Elements.Add(TileItemElement3)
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
        TileItemElement4.Text = "Mostrar Indicadores"
        Me.OpcIndicadores.Tile.Elements.Add(TileItemElement4)
        Me.OpcIndicadores.Tile.Name = "TileBarItem1"
        '
        'TileNavItem1
        '
        Me.TileNavItem1.Caption = "TileNavItem1"
        Me.TileNavItem1.Name = "TileNavItem1"
        Me.TileNavItem1.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.btnGreen, Me.btnYellow, Me.BtnRed})
        Me.TileNavItem1.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.Text = "Colores de selección"
        Me.TileNavItem1.Tile.Elements.Add(TileItemElement5)
        Me.TileNavItem1.Tile.Name = "btnColors"
        '
        'btnGreen
        '
        Me.btnGreen.Caption = "TileNavSubItem1"
        Me.btnGreen.Name = "btnGreen"
        Me.btnGreen.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnGreen.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.btnGreen.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement6.Text = "Verde"
        Me.btnGreen.Tile.Elements.Add(TileItemElement6)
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
        TileItemElement7.Text = "Amarillo"
        Me.btnYellow.Tile.Elements.Add(TileItemElement7)
        Me.btnYellow.Tile.Name = "btnAmarillo"
        '
        'BtnRed
        '
        Me.BtnRed.Caption = "TileNavSubItem3"
        Me.BtnRed.Name = "BtnRed"
        Me.BtnRed.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.Coral
        Me.BtnRed.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.BtnRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement8.Text = "Rojo"
        Me.BtnRed.Tile.Elements.Add(TileItemElement8)
        Me.BtnRed.Tile.Name = "btnRojo"
        '
        'OpcExcel
        '
        Me.OpcExcel.Caption = "TileNavItem4"
        Me.OpcExcel.Name = "OpcExcel"
        Me.OpcExcel.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.OpcExcel.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement9.Text = "Exportar a Excel"
        Me.OpcExcel.Tile.Elements.Add(TileItemElement9)
        Me.OpcExcel.Tile.Name = "TileBarItem4"
        Me.OpcExcel.Tile.Visible = False
        Me.OpcExcel.Visible = False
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
        TileItemElement10.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement10.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement10.Text = "Capa de Bing"
        Me.territorioBing.Tile.Elements.Add(TileItemElement10)
        Me.territorioBing.Tile.Name = "TileBarItem1"
        '
        'territorioProvincias
        '
        Me.territorioProvincias.Caption = "Provincias"
        Me.territorioProvincias.Name = "territorioProvincias"
        Me.territorioProvincias.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioProvincias.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement11.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement11.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement11.Text = "Provincias"
        Me.territorioProvincias.Tile.Elements.Add(TileItemElement11)
        Me.territorioProvincias.Tile.Name = "TileBarItem2"
        '
        'territorioCPs
        '
        Me.territorioCPs.Caption = "Códigos Postales"
        Me.territorioCPs.Name = "territorioCPs"
        Me.territorioCPs.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioCPs.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement12.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement12.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement12.Text = "Códigos Postales"
        Me.territorioCPs.Tile.Elements.Add(TileItemElement12)
        Me.territorioCPs.Tile.Name = "TileBarItem3"
        '
        'territorioRegiones
        '
        Me.territorioRegiones.Caption = "Regiones"
        Me.territorioRegiones.Name = "territorioRegiones"
        Me.territorioRegiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioRegiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement13.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement13.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement13.Text = "Regiones"
        Me.territorioRegiones.Tile.Elements.Add(TileItemElement13)
        Me.territorioRegiones.Tile.Name = "TileBarItem4"
        '
        'territorioZonas
        '
        Me.territorioZonas.Caption = "Zonas"
        Me.territorioZonas.Name = "territorioZonas"
        Me.territorioZonas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioZonas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement14.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement14.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement14.Text = "Zonas"
        Me.territorioZonas.Tile.Elements.Add(TileItemElement14)
        Me.territorioZonas.Tile.Name = "TileBarItem1"
        '
        'territorioConcesiones
        '
        Me.territorioConcesiones.Caption = "Concesiones"
        Me.territorioConcesiones.Name = "territorioConcesiones"
        Me.territorioConcesiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioConcesiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement15.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement15.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement15.Text = "Concesiones"
        Me.territorioConcesiones.Tile.Elements.Add(TileItemElement15)
        Me.territorioConcesiones.Tile.Name = "TileBarItem2"
        '
        'territorioPuntosDeVenta
        '
        Me.territorioPuntosDeVenta.Caption = "Puntos de Venta"
        Me.territorioPuntosDeVenta.Name = "territorioPuntosDeVenta"
        Me.territorioPuntosDeVenta.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.territorioPuntosDeVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement16.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement16.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement16.Text = "Puntos de Venta"
        Me.territorioPuntosDeVenta.Tile.Elements.Add(TileItemElement16)
        Me.territorioPuntosDeVenta.Tile.Name = "TileBarItem3"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPushPin, Me.dockMapa})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl", "DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl", "DevExpress.XtraBars.ToolbarForm.ToolbarFormControl"})
        '
        'DockPushPin
        '
        Me.DockPushPin.Controls.Add(Me.DockPanel1_Container)
        Me.DockPushPin.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.ID = New System.Guid("bff9fbe8-f4a0-441f-a70a-2a771ed515d3")
        Me.DockPushPin.Location = New System.Drawing.Point(0, 40)
        Me.DockPushPin.Name = "DockPushPin"
        Me.DockPushPin.OriginalSize = New System.Drawing.Size(327, 200)
        Me.DockPushPin.Size = New System.Drawing.Size(327, 612)
        Me.DockPushPin.Text = "PushPin"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.UC_PushPin1)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(3, 26)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(320, 583)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'UC_PushPin1
        '
        Me.UC_PushPin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_PushPin1.Location = New System.Drawing.Point(0, 0)
        Me.UC_PushPin1.Name = "UC_PushPin1"
        Me.UC_PushPin1.Size = New System.Drawing.Size(320, 583)
        Me.UC_PushPin1.TabIndex = 0
        '
        'dockMapa
        '
        Me.dockMapa.Controls.Add(Me.DockPanel2_Container)
        Me.dockMapa.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.dockMapa.ID = New System.Guid("22c526f9-a7cd-4e26-b6f6-6f6406ffb5b9")
        Me.dockMapa.Location = New System.Drawing.Point(327, 40)
        Me.dockMapa.Name = "dockMapa"
        Me.dockMapa.OriginalSize = New System.Drawing.Size(598, 200)
        Me.dockMapa.Size = New System.Drawing.Size(598, 612)
        Me.dockMapa.Text = "Mapa Eficiencia"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.MapCtrl)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(3, 26)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(592, 582)
        Me.DockPanel2_Container.TabIndex = 0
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
        Me.ImageCollection1.Images.SetKeyName(35, "Logo_LCV.png")
        Me.ImageCollection1.Images.SetKeyName(36, "Logo_Lotus.png")
        Me.ImageCollection1.Images.SetKeyName(37, "Logo_Mahindra.png")
        Me.ImageCollection1.Images.SetKeyName(38, "Logo_Maserati.png")
        Me.ImageCollection1.Images.SetKeyName(39, "Logo_Maybach.png")
        Me.ImageCollection1.Images.SetKeyName(40, "Logo_Mazda.png")
        Me.ImageCollection1.Images.SetKeyName(41, "Logo_McLaren.png")
        Me.ImageCollection1.Images.SetKeyName(42, "Logo_Mercedes.png")
        Me.ImageCollection1.Images.SetKeyName(43, "Logo_MG.png")
        Me.ImageCollection1.Images.SetKeyName(44, "Logo_Mini.png")
        Me.ImageCollection1.Images.SetKeyName(45, "Logo_Mitsubishi.png")
        Me.ImageCollection1.Images.SetKeyName(46, "Logo_Nissan.png")
        Me.ImageCollection1.Images.SetKeyName(47, "Logo_Oldsmobil.png")
        Me.ImageCollection1.Images.SetKeyName(48, "Logo_Opel.png")
        Me.ImageCollection1.Images.SetKeyName(49, "Logo_Peugeot.png")
        Me.ImageCollection1.Images.SetKeyName(50, "Logo_Piaggio.png")
        Me.ImageCollection1.Images.SetKeyName(51, "Logo_Pontiac.png")
        Me.ImageCollection1.Images.SetKeyName(52, "Logo_Porsche.png")
        Me.ImageCollection1.Images.SetKeyName(53, "Logo_Renault.png")
        Me.ImageCollection1.Images.SetKeyName(54, "Logo_Rolls-Royce.png")
        Me.ImageCollection1.Images.SetKeyName(55, "Logo_Rover.png")
        Me.ImageCollection1.Images.SetKeyName(56, "Logo_Saab.png")
        Me.ImageCollection1.Images.SetKeyName(57, "Logo_Seat.png")
        Me.ImageCollection1.Images.SetKeyName(58, "Logo_Skoda.png")
        Me.ImageCollection1.Images.SetKeyName(59, "Logo_Smart.png")
        Me.ImageCollection1.Images.SetKeyName(60, "Logo_SsangYong.png")
        Me.ImageCollection1.Images.SetKeyName(61, "Logo_Subaru.png")
        Me.ImageCollection1.Images.SetKeyName(62, "Logo_Suzuki.png")
        Me.ImageCollection1.Images.SetKeyName(63, "Logo_Tata.png")
        Me.ImageCollection1.Images.SetKeyName(64, "Logo_Tesla.png")
        Me.ImageCollection1.Images.SetKeyName(65, "Logo_Toyota.png")
        Me.ImageCollection1.Images.SetKeyName(66, "Logo_Triumph.png")
        Me.ImageCollection1.Images.SetKeyName(67, "Logo_Volkswagen.png")
        Me.ImageCollection1.Images.SetKeyName(68, "Logo_Volvo.png")
        Me.ImageCollection1.Images.SetKeyName(69, "Logo_Westfield.png")
        Me.ImageCollection1.Images.SetKeyName(70, "Logo_Yamaha.png")
        Me.ImageCollection1.Images.SetKeyName(71, "PushPinAzul.png")
        Me.ImageCollection1.Images.SetKeyName(72, "Logo_Kia Motors.png")
        '
        'UserC_MapaEficiencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dockMapa)
        Me.Controls.Add(Me.DockPushPin)
        Me.Controls.Add(Me.tnpMenu)
        Me.Name = "UserC_MapaEficiencia"
        Me.Size = New System.Drawing.Size(925, 652)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPushPin.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.dockMapa.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Image24 As System.Windows.Forms.ImageList
    Public WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents tnpMenu As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents btnInicializar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavPin As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavOpc As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents OpcLeyenda As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcPlanear As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcBuscar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcIndicadores As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents TileNavItem1 As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnGreen As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents btnYellow As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents BtnRed As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents OpcExcel As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents TileNavTerritorios As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents territorioBing As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioProvincias As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioCPs As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioRegiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioZonas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioPuntosDeVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dockMapa As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPushPin As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents UC_PushPin1 As UC_PushPin
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
