Namespace SIMMIX_SEG
Partial Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSegmentacionNew))
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BgW = New System.ComponentModel.BackgroundWorker()
        Me.Dev_DockTab = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabCliente = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.grdCliente = New DevExpress.XtraGrid.GridControl()
        Me.gvCliente = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCSubSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.btnMostrarAllSubseg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_lstSubSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.btnMostrarTodosSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_lstSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMercado = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMercado = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabSegmentacion = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.grdAsignacion = New DevExpress.XtraGrid.GridControl()
        Me.gvAsignacion = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Dev_lstAsigEmisiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigSerieAnio = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigSerieMes = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigVersion = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigPromocion = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigPrecio = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigPeso = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigCambio = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigCv = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigNumCil = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigCC = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigFuel = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigTraccion = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigNPtas = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigBodytype = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_lstAsigModelYear = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigFuel = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigModelYear = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigCambio = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigEmisiones = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigAñoSerie = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigMesSerie = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigVersion = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigPromocion = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigPrecio = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigPeso = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigCV = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigNumCil = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigCC = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigTraccion = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigNPtas = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigBodytype = New DevExpress.XtraEditors.GroupControl()
        Me.GCAsigModelo = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigModelo = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigMarca = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigMarca = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigSubsegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigSubsegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigMercado = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigMercado = New DevExpress.XtraEditors.ListBoxControl()
        Me.rgSeg = New DevExpress.XtraEditors.RadioGroup()
        Me.Dev_Gb1 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_BtnUpdate = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_BtnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Cont2 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_TxtNombre = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb1Nombre = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_Cont1 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_TxtN = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb1Num = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_Gb2 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_BtnBusSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnCancelarEI = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_BtnImpSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnExpSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Pb = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Dev_Cont3 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_txtRuta = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb2Ruta = New DevExpress.XtraEditors.LabelControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarBtnDownload = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnUpload = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarImgSegmentacion = New DevExpress.XtraBars.BarStaticItem()
        Me.BarMenuSegmentos = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuSubsegmentos = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnAsignar = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.lblNombreEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.lblEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.lblDatoLastMod = New DevExpress.XtraEditors.LabelControl()
        Me.lblLastMod = New DevExpress.XtraEditors.LabelControl()
        Me.lblDatoFechaDesc = New DevExpress.XtraEditors.LabelControl()
        Me.lblFechaDescarga = New DevExpress.XtraEditors.LabelControl()
        Me.chkUnirFilas = New System.Windows.Forms.CheckBox()
        Me.chkMostrarTodas = New System.Windows.Forms.CheckBox()
        Me.tnpMenu = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.navAsignar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navMantener = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navBorrar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.tilenavSegmentos = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.segInsertar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.segEditar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.segBorrar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.tilenavSubSeg = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.subsegInsertar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.subsegEditar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.subsegBorrar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.navImprimir = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navPublicar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.DefaultLookAndFeel_SEG = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab.SuspendLayout()
        Me.Dev_TabCliente.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.grdCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCSubSegmento.SuspendLayout()
        CType(Me.Dev_lstSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCSegmento.SuspendLayout()
        CType(Me.Dev_lstSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMercado.SuspendLayout()
        CType(Me.Dev_lstMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabSegmentacion.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigSerieAnio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigSerieMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigCv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigBodytype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_lstAsigModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigAñoSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMesSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigBodytype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigModelo.SuspendLayout()
        CType(Me.Dev_lstAsigModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigMarca.SuspendLayout()
        CType(Me.Dev_lstAsigMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigSubsegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigSubsegmento.SuspendLayout()
        CType(Me.Dev_lstAsigSubsegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigSegmento.SuspendLayout()
        CType(Me.Dev_lstAsigSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigMercado.SuspendLayout()
        CType(Me.Dev_lstAsigMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgSeg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Gb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Gb1.SuspendLayout()
        CType(Me.Dev_Cont2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont2.SuspendLayout()
        CType(Me.Dev_TxtNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont1.SuspendLayout()
        CType(Me.Dev_TxtN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Gb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Gb2.SuspendLayout()
        CType(Me.Dev_Pb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont3.SuspendLayout()
        CType(Me.Dev_txtRuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.ShowImageMargin = False
        Me.ContextMenu1.Size = New System.Drawing.Size(36, 4)
        '
        'BgW
        '
        Me.BgW.WorkerReportsProgress = True
        Me.BgW.WorkerSupportsCancellation = True
        '
        'Dev_DockTab
        '
        Me.Dev_DockTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Dev_DockTab.Location = New System.Drawing.Point(8, 91)
        Me.Dev_DockTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_DockTab.Name = "Dev_DockTab"
        Me.Dev_DockTab.SelectedTabPage = Me.Dev_TabCliente
        Me.Dev_DockTab.Size = New System.Drawing.Size(1056, 694)
        Me.Dev_DockTab.TabIndex = 123
        Me.Dev_DockTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabCliente, Me.Dev_TabSegmentacion})
        '
        'Dev_TabCliente
        '
        Me.Dev_TabCliente.Controls.Add(Me.PanelControl1)
        Me.Dev_TabCliente.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabCliente.Name = "Dev_TabCliente"
        Me.Dev_TabCliente.Size = New System.Drawing.Size(1054, 664)
        Me.Dev_TabCliente.Text = "Cliente"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.grdCliente)
        Me.PanelControl1.Controls.Add(Me.GCSubSegmento)
        Me.PanelControl1.Controls.Add(Me.GCSegmento)
        Me.PanelControl1.Controls.Add(Me.GCMercado)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1054, 664)
        Me.PanelControl1.TabIndex = 0
        '
        'grdCliente
        '
        Me.grdCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdCliente.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCliente.Location = New System.Drawing.Point(213, 15)
        Me.grdCliente.MainView = Me.gvCliente
        Me.grdCliente.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCliente.Name = "grdCliente"
        Me.grdCliente.Size = New System.Drawing.Size(830, 642)
        Me.grdCliente.TabIndex = 42
        Me.grdCliente.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCliente})
        '
        'gvCliente
        '
        Me.gvCliente.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.gvCliente.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvCliente.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.gvCliente.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseFont = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseForeColor = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.gvCliente.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gvCliente.DetailHeight = 431
        Me.gvCliente.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvCliente.GridControl = Me.grdCliente
        Me.gvCliente.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvCliente.Name = "gvCliente"
        Me.gvCliente.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsBehavior.Editable = False
        Me.gvCliente.OptionsBehavior.[ReadOnly] = True
        Me.gvCliente.OptionsCustomization.AllowRowSizing = True
        Me.gvCliente.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCliente.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvCliente.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvCliente.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvCliente.OptionsSelection.UseIndicatorForSelection = False
        Me.gvCliente.OptionsView.AllowCellMerge = True
        Me.gvCliente.OptionsView.ColumnAutoWidth = False
        Me.gvCliente.OptionsView.ShowGroupPanel = False
        Me.gvCliente.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsView.ShowViewCaption = True
        '
        'GCSubSegmento
        '
        Me.GCSubSegmento.Controls.Add(Me.btnMostrarAllSubseg)
        Me.GCSubSegmento.Controls.Add(Me.Dev_lstSubSegmento)
        Me.GCSubSegmento.Location = New System.Drawing.Point(9, 421)
        Me.GCSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCSubSegmento.Name = "GCSubSegmento"
        Me.GCSubSegmento.Size = New System.Drawing.Size(197, 231)
        Me.GCSubSegmento.TabIndex = 6
        Me.GCSubSegmento.Text = "Sub Segmento"
        '
        'btnMostrarAllSubseg
        '
        Me.btnMostrarAllSubseg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMostrarAllSubseg.Appearance.Options.UseFont = True
        Me.btnMostrarAllSubseg.Location = New System.Drawing.Point(171, 2)
        Me.btnMostrarAllSubseg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMostrarAllSubseg.Name = "btnMostrarAllSubseg"
        Me.btnMostrarAllSubseg.Size = New System.Drawing.Size(23, 22)
        Me.btnMostrarAllSubseg.TabIndex = 2
        Me.btnMostrarAllSubseg.Text = "!.."
        Me.btnMostrarAllSubseg.ToolTipTitle = "Mostrar todos los subsegmentos"
        Me.btnMostrarAllSubseg.Visible = False
        '
        'Dev_lstSubSegmento
        '
        Me.Dev_lstSubSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstSubSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstSubSegmento.Name = "Dev_lstSubSegmento"
        Me.Dev_lstSubSegmento.Size = New System.Drawing.Size(193, 201)
        Me.Dev_lstSubSegmento.TabIndex = 0
        '
        'GCSegmento
        '
        Me.GCSegmento.Controls.Add(Me.btnMostrarTodosSeg)
        Me.GCSegmento.Controls.Add(Me.Dev_lstSegmento)
        Me.GCSegmento.Location = New System.Drawing.Point(9, 203)
        Me.GCSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCSegmento.Name = "GCSegmento"
        Me.GCSegmento.Size = New System.Drawing.Size(197, 212)
        Me.GCSegmento.TabIndex = 5
        Me.GCSegmento.Text = "Segmento"
        '
        'btnMostrarTodosSeg
        '
        Me.btnMostrarTodosSeg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMostrarTodosSeg.Appearance.Options.UseFont = True
        Me.btnMostrarTodosSeg.Location = New System.Drawing.Point(171, 2)
        Me.btnMostrarTodosSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMostrarTodosSeg.Name = "btnMostrarTodosSeg"
        Me.btnMostrarTodosSeg.Size = New System.Drawing.Size(23, 22)
        Me.btnMostrarTodosSeg.TabIndex = 1
        Me.btnMostrarTodosSeg.Text = "!.."
        Me.btnMostrarTodosSeg.ToolTipTitle = "Mostrar todos los segmentos"
        '
        'Dev_lstSegmento
        '
        Me.Dev_lstSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstSegmento.Name = "Dev_lstSegmento"
        Me.Dev_lstSegmento.Size = New System.Drawing.Size(193, 182)
        Me.Dev_lstSegmento.TabIndex = 0
        '
        'GCMercado
        '
        Me.GCMercado.Controls.Add(Me.Dev_lstMercado)
        Me.GCMercado.Location = New System.Drawing.Point(9, 15)
        Me.GCMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMercado.Name = "GCMercado"
        Me.GCMercado.Size = New System.Drawing.Size(197, 181)
        Me.GCMercado.TabIndex = 4
        Me.GCMercado.Text = "Mercado"
        '
        'Dev_lstMercado
        '
        Me.Dev_lstMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMercado.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMercado.Name = "Dev_lstMercado"
        Me.Dev_lstMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMercado.Size = New System.Drawing.Size(193, 151)
        Me.Dev_lstMercado.TabIndex = 0
        '
        'Dev_TabSegmentacion
        '
        Me.Dev_TabSegmentacion.Controls.Add(Me.PanelControl2)
        Me.Dev_TabSegmentacion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabSegmentacion.Name = "Dev_TabSegmentacion"
        Me.Dev_TabSegmentacion.Size = New System.Drawing.Size(1054, 664)
        Me.Dev_TabSegmentacion.Text = "Asignación"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.grdAsignacion)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigEmisiones)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigSerieAnio)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigSerieMes)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigVersion)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigPromocion)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigPrecio)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigPeso)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigCambio)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigCv)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigNumCil)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigCC)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigFuel)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigTraccion)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigNPtas)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigBodytype)
        Me.PanelControl2.Controls.Add(Me.Dev_lstAsigModelYear)
        Me.PanelControl2.Controls.Add(Me.GCAsigFuel)
        Me.PanelControl2.Controls.Add(Me.GCAsigModelYear)
        Me.PanelControl2.Controls.Add(Me.GCAsigCambio)
        Me.PanelControl2.Controls.Add(Me.GCAsigEmisiones)
        Me.PanelControl2.Controls.Add(Me.GCAsigAñoSerie)
        Me.PanelControl2.Controls.Add(Me.GCAsigMesSerie)
        Me.PanelControl2.Controls.Add(Me.GCAsigVersion)
        Me.PanelControl2.Controls.Add(Me.GCAsigPromocion)
        Me.PanelControl2.Controls.Add(Me.GCAsigPrecio)
        Me.PanelControl2.Controls.Add(Me.GCAsigPeso)
        Me.PanelControl2.Controls.Add(Me.GCAsigCV)
        Me.PanelControl2.Controls.Add(Me.GCAsigNumCil)
        Me.PanelControl2.Controls.Add(Me.GCAsigCC)
        Me.PanelControl2.Controls.Add(Me.GCAsigTraccion)
        Me.PanelControl2.Controls.Add(Me.GCAsigNPtas)
        Me.PanelControl2.Controls.Add(Me.GCAsigBodytype)
        Me.PanelControl2.Controls.Add(Me.GCAsigModelo)
        Me.PanelControl2.Controls.Add(Me.GCAsigMarca)
        Me.PanelControl2.Controls.Add(Me.GCAsigSubsegmento)
        Me.PanelControl2.Controls.Add(Me.GCAsigSegmento)
        Me.PanelControl2.Controls.Add(Me.GCAsigMercado)
        Me.PanelControl2.Controls.Add(Me.rgSeg)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1054, 664)
        Me.PanelControl2.TabIndex = 0
        '
        'grdAsignacion
        '
        Me.grdAsignacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdAsignacion.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdAsignacion.Location = New System.Drawing.Point(9, 286)
        Me.grdAsignacion.MainView = Me.gvAsignacion
        Me.grdAsignacion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdAsignacion.Name = "grdAsignacion"
        Me.grdAsignacion.Size = New System.Drawing.Size(1034, 374)
        Me.grdAsignacion.TabIndex = 43
        Me.grdAsignacion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAsignacion})
        '
        'gvAsignacion
        '
        Me.gvAsignacion.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.gvAsignacion.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvAsignacion.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseFont = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseForeColor = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.gvAsignacion.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gvAsignacion.DetailHeight = 431
        Me.gvAsignacion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvAsignacion.GridControl = Me.grdAsignacion
        Me.gvAsignacion.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvAsignacion.Name = "gvAsignacion"
        Me.gvAsignacion.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsBehavior.Editable = False
        Me.gvAsignacion.OptionsBehavior.[ReadOnly] = True
        Me.gvAsignacion.OptionsCustomization.AllowRowSizing = True
        Me.gvAsignacion.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAsignacion.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvAsignacion.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvAsignacion.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvAsignacion.OptionsSelection.UseIndicatorForSelection = False
        Me.gvAsignacion.OptionsView.AllowCellMerge = True
        Me.gvAsignacion.OptionsView.ColumnAutoWidth = False
        Me.gvAsignacion.OptionsView.ShowGroupPanel = False
        Me.gvAsignacion.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsView.ShowViewCaption = True
        '
        'Dev_lstAsigEmisiones
        '
        Me.Dev_lstAsigEmisiones.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigEmisiones.Name = "Dev_lstAsigEmisiones"
        Me.Dev_lstAsigEmisiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigEmisiones.Size = New System.Drawing.Size(189, 84)
        Me.Dev_lstAsigEmisiones.TabIndex = 40
        Me.Dev_lstAsigEmisiones.Visible = False
        '
        'Dev_lstAsigSerieAnio
        '
        Me.Dev_lstAsigSerieAnio.Location = New System.Drawing.Point(859, 169)
        Me.Dev_lstAsigSerieAnio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigSerieAnio.Name = "Dev_lstAsigSerieAnio"
        Me.Dev_lstAsigSerieAnio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigSerieAnio.Size = New System.Drawing.Size(100, 42)
        Me.Dev_lstAsigSerieAnio.TabIndex = 39
        Me.Dev_lstAsigSerieAnio.Visible = False
        '
        'Dev_lstAsigSerieMes
        '
        Me.Dev_lstAsigSerieMes.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigSerieMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigSerieMes.Name = "Dev_lstAsigSerieMes"
        Me.Dev_lstAsigSerieMes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigSerieMes.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigSerieMes.TabIndex = 38
        Me.Dev_lstAsigSerieMes.Visible = False
        '
        'Dev_lstAsigVersion
        '
        Me.Dev_lstAsigVersion.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigVersion.Name = "Dev_lstAsigVersion"
        Me.Dev_lstAsigVersion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigVersion.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigVersion.TabIndex = 37
        Me.Dev_lstAsigVersion.Visible = False
        '
        'Dev_lstAsigPromocion
        '
        Me.Dev_lstAsigPromocion.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigPromocion.Name = "Dev_lstAsigPromocion"
        Me.Dev_lstAsigPromocion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigPromocion.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigPromocion.TabIndex = 36
        Me.Dev_lstAsigPromocion.Visible = False
        '
        'Dev_lstAsigPrecio
        '
        Me.Dev_lstAsigPrecio.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigPrecio.Name = "Dev_lstAsigPrecio"
        Me.Dev_lstAsigPrecio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigPrecio.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigPrecio.TabIndex = 35
        Me.Dev_lstAsigPrecio.Visible = False
        '
        'Dev_lstAsigPeso
        '
        Me.Dev_lstAsigPeso.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigPeso.Name = "Dev_lstAsigPeso"
        Me.Dev_lstAsigPeso.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigPeso.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigPeso.TabIndex = 34
        Me.Dev_lstAsigPeso.Visible = False
        '
        'Dev_lstAsigCambio
        '
        Me.Dev_lstAsigCambio.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigCambio.Name = "Dev_lstAsigCambio"
        Me.Dev_lstAsigCambio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigCambio.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigCambio.TabIndex = 33
        Me.Dev_lstAsigCambio.Visible = False
        '
        'Dev_lstAsigCv
        '
        Me.Dev_lstAsigCv.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigCv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigCv.Name = "Dev_lstAsigCv"
        Me.Dev_lstAsigCv.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigCv.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigCv.TabIndex = 32
        Me.Dev_lstAsigCv.Visible = False
        '
        'Dev_lstAsigNumCil
        '
        Me.Dev_lstAsigNumCil.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigNumCil.Name = "Dev_lstAsigNumCil"
        Me.Dev_lstAsigNumCil.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigNumCil.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigNumCil.TabIndex = 31
        Me.Dev_lstAsigNumCil.Visible = False
        '
        'Dev_lstAsigCC
        '
        Me.Dev_lstAsigCC.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigCC.Name = "Dev_lstAsigCC"
        Me.Dev_lstAsigCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigCC.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigCC.TabIndex = 30
        Me.Dev_lstAsigCC.Visible = False
        '
        'Dev_lstAsigFuel
        '
        Me.Dev_lstAsigFuel.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigFuel.Name = "Dev_lstAsigFuel"
        Me.Dev_lstAsigFuel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigFuel.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigFuel.TabIndex = 29
        Me.Dev_lstAsigFuel.Visible = False
        '
        'Dev_lstAsigTraccion
        '
        Me.Dev_lstAsigTraccion.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigTraccion.Name = "Dev_lstAsigTraccion"
        Me.Dev_lstAsigTraccion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigTraccion.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigTraccion.TabIndex = 28
        Me.Dev_lstAsigTraccion.Visible = False
        '
        'Dev_lstAsigNPtas
        '
        Me.Dev_lstAsigNPtas.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigNPtas.Name = "Dev_lstAsigNPtas"
        Me.Dev_lstAsigNPtas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigNPtas.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigNPtas.TabIndex = 27
        Me.Dev_lstAsigNPtas.Visible = False
        '
        'Dev_lstAsigBodytype
        '
        Me.Dev_lstAsigBodytype.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigBodytype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigBodytype.Name = "Dev_lstAsigBodytype"
        Me.Dev_lstAsigBodytype.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigBodytype.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigBodytype.TabIndex = 26
        Me.Dev_lstAsigBodytype.Visible = False
        '
        'Dev_lstAsigModelYear
        '
        Me.Dev_lstAsigModelYear.Location = New System.Drawing.Point(846, 25)
        Me.Dev_lstAsigModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigModelYear.Name = "Dev_lstAsigModelYear"
        Me.Dev_lstAsigModelYear.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigModelYear.Size = New System.Drawing.Size(189, 63)
        Me.Dev_lstAsigModelYear.TabIndex = 25
        Me.Dev_lstAsigModelYear.Visible = False
        '
        'GCAsigFuel
        '
        Me.GCAsigFuel.Location = New System.Drawing.Point(728, 87)
        Me.GCAsigFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigFuel.Name = "GCAsigFuel"
        Me.GCAsigFuel.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigFuel.TabIndex = 13
        Me.GCAsigFuel.Text = "Fuel / Co2"
        '
        'GCAsigModelYear
        '
        Me.GCAsigModelYear.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCAsigModelYear.AppearanceCaption.Options.UseFont = True
        Me.GCAsigModelYear.Location = New System.Drawing.Point(728, 4)
        Me.GCAsigModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigModelYear.Name = "GCAsigModelYear"
        Me.GCAsigModelYear.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigModelYear.TabIndex = 9
        Me.GCAsigModelYear.Text = "Serie"
        '
        'GCAsigCambio
        '
        Me.GCAsigCambio.Location = New System.Drawing.Point(728, 169)
        Me.GCAsigCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigCambio.Name = "GCAsigCambio"
        Me.GCAsigCambio.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigCambio.TabIndex = 17
        Me.GCAsigCambio.Text = "Cambio"
        '
        'GCAsigEmisiones
        '
        Me.GCAsigEmisiones.Location = New System.Drawing.Point(924, 250)
        Me.GCAsigEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigEmisiones.Name = "GCAsigEmisiones"
        Me.GCAsigEmisiones.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigEmisiones.TabIndex = 24
        Me.GCAsigEmisiones.Text = "Emisiones"
        Me.GCAsigEmisiones.Visible = False
        '
        'GCAsigAñoSerie
        '
        Me.GCAsigAñoSerie.Location = New System.Drawing.Point(924, 229)
        Me.GCAsigAñoSerie.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigAñoSerie.Name = "GCAsigAñoSerie"
        Me.GCAsigAñoSerie.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigAñoSerie.TabIndex = 23
        Me.GCAsigAñoSerie.Text = "Año Serie"
        Me.GCAsigAñoSerie.Visible = False
        '
        'GCAsigMesSerie
        '
        Me.GCAsigMesSerie.Location = New System.Drawing.Point(924, 208)
        Me.GCAsigMesSerie.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigMesSerie.Name = "GCAsigMesSerie"
        Me.GCAsigMesSerie.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigMesSerie.TabIndex = 22
        Me.GCAsigMesSerie.Text = "Mes Serie"
        Me.GCAsigMesSerie.Visible = False
        '
        'GCAsigVersion
        '
        Me.GCAsigVersion.Location = New System.Drawing.Point(728, 252)
        Me.GCAsigVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigVersion.Name = "GCAsigVersion"
        Me.GCAsigVersion.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigVersion.TabIndex = 21
        Me.GCAsigVersion.Text = "Version"
        '
        'GCAsigPromocion
        '
        Me.GCAsigPromocion.Location = New System.Drawing.Point(728, 231)
        Me.GCAsigPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigPromocion.Name = "GCAsigPromocion"
        Me.GCAsigPromocion.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigPromocion.TabIndex = 20
        Me.GCAsigPromocion.Text = "Pr. Descuento"
        '
        'GCAsigPrecio
        '
        Me.GCAsigPrecio.Location = New System.Drawing.Point(728, 210)
        Me.GCAsigPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigPrecio.Name = "GCAsigPrecio"
        Me.GCAsigPrecio.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigPrecio.TabIndex = 19
        Me.GCAsigPrecio.Text = "Precio"
        '
        'GCAsigPeso
        '
        Me.GCAsigPeso.Location = New System.Drawing.Point(728, 190)
        Me.GCAsigPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigPeso.Name = "GCAsigPeso"
        Me.GCAsigPeso.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigPeso.TabIndex = 18
        Me.GCAsigPeso.Text = "Peso"
        '
        'GCAsigCV
        '
        Me.GCAsigCV.Location = New System.Drawing.Point(728, 149)
        Me.GCAsigCV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigCV.Name = "GCAsigCV"
        Me.GCAsigCV.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigCV.TabIndex = 16
        Me.GCAsigCV.Text = "CV."
        '
        'GCAsigNumCil
        '
        Me.GCAsigNumCil.Location = New System.Drawing.Point(728, 129)
        Me.GCAsigNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigNumCil.Name = "GCAsigNumCil"
        Me.GCAsigNumCil.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigNumCil.TabIndex = 15
        Me.GCAsigNumCil.Text = "Nº Cilindros"
        '
        'GCAsigCC
        '
        Me.GCAsigCC.Location = New System.Drawing.Point(728, 108)
        Me.GCAsigCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigCC.Name = "GCAsigCC"
        Me.GCAsigCC.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigCC.TabIndex = 14
        Me.GCAsigCC.Text = "CC."
        '
        'GCAsigTraccion
        '
        Me.GCAsigTraccion.Location = New System.Drawing.Point(728, 66)
        Me.GCAsigTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigTraccion.Name = "GCAsigTraccion"
        Me.GCAsigTraccion.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigTraccion.TabIndex = 12
        Me.GCAsigTraccion.Text = "Tracción"
        '
        'GCAsigNPtas
        '
        Me.GCAsigNPtas.Location = New System.Drawing.Point(728, 46)
        Me.GCAsigNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigNPtas.Name = "GCAsigNPtas"
        Me.GCAsigNPtas.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigNPtas.TabIndex = 11
        Me.GCAsigNPtas.Text = "Nº Puertas"
        '
        'GCAsigBodytype
        '
        Me.GCAsigBodytype.Location = New System.Drawing.Point(728, 25)
        Me.GCAsigBodytype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigBodytype.Name = "GCAsigBodytype"
        Me.GCAsigBodytype.Size = New System.Drawing.Size(111, 21)
        Me.GCAsigBodytype.TabIndex = 10
        Me.GCAsigBodytype.Text = "BodyType"
        '
        'GCAsigModelo
        '
        Me.GCAsigModelo.Controls.Add(Me.Dev_lstAsigModelo)
        Me.GCAsigModelo.Location = New System.Drawing.Point(582, 7)
        Me.GCAsigModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigModelo.Name = "GCAsigModelo"
        Me.GCAsigModelo.Size = New System.Drawing.Size(138, 266)
        Me.GCAsigModelo.TabIndex = 8
        Me.GCAsigModelo.Text = "Modelo"
        '
        'Dev_lstAsigModelo
        '
        Me.Dev_lstAsigModelo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigModelo.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigModelo.Name = "Dev_lstAsigModelo"
        Me.Dev_lstAsigModelo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigModelo.Size = New System.Drawing.Size(134, 236)
        Me.Dev_lstAsigModelo.TabIndex = 0
        '
        'GCAsigMarca
        '
        Me.GCAsigMarca.Controls.Add(Me.Dev_lstAsigMarca)
        Me.GCAsigMarca.Location = New System.Drawing.Point(437, 6)
        Me.GCAsigMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigMarca.Name = "GCAsigMarca"
        Me.GCAsigMarca.Size = New System.Drawing.Size(138, 267)
        Me.GCAsigMarca.TabIndex = 7
        Me.GCAsigMarca.Text = "Marca"
        '
        'Dev_lstAsigMarca
        '
        Me.Dev_lstAsigMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigMarca.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigMarca.Name = "Dev_lstAsigMarca"
        Me.Dev_lstAsigMarca.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigMarca.Size = New System.Drawing.Size(134, 237)
        Me.Dev_lstAsigMarca.TabIndex = 0
        '
        'GCAsigSubsegmento
        '
        Me.GCAsigSubsegmento.Controls.Add(Me.Dev_lstAsigSubsegmento)
        Me.GCAsigSubsegmento.Location = New System.Drawing.Point(293, 6)
        Me.GCAsigSubsegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigSubsegmento.Name = "GCAsigSubsegmento"
        Me.GCAsigSubsegmento.Size = New System.Drawing.Size(138, 267)
        Me.GCAsigSubsegmento.TabIndex = 6
        Me.GCAsigSubsegmento.Text = "Subsegmento"
        '
        'Dev_lstAsigSubsegmento
        '
        Me.Dev_lstAsigSubsegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigSubsegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigSubsegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigSubsegmento.Name = "Dev_lstAsigSubsegmento"
        Me.Dev_lstAsigSubsegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigSubsegmento.Size = New System.Drawing.Size(134, 237)
        Me.Dev_lstAsigSubsegmento.TabIndex = 0
        '
        'GCAsigSegmento
        '
        Me.GCAsigSegmento.Controls.Add(Me.Dev_lstAsigSegmento)
        Me.GCAsigSegmento.Location = New System.Drawing.Point(148, 6)
        Me.GCAsigSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigSegmento.Name = "GCAsigSegmento"
        Me.GCAsigSegmento.Size = New System.Drawing.Size(138, 267)
        Me.GCAsigSegmento.TabIndex = 5
        Me.GCAsigSegmento.Text = "Segmento"
        '
        'Dev_lstAsigSegmento
        '
        Me.Dev_lstAsigSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigSegmento.Name = "Dev_lstAsigSegmento"
        Me.Dev_lstAsigSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigSegmento.Size = New System.Drawing.Size(134, 237)
        Me.Dev_lstAsigSegmento.TabIndex = 0
        '
        'GCAsigMercado
        '
        Me.GCAsigMercado.Controls.Add(Me.Dev_lstAsigMercado)
        Me.GCAsigMercado.Location = New System.Drawing.Point(7, 75)
        Me.GCAsigMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigMercado.Name = "GCAsigMercado"
        Me.GCAsigMercado.Size = New System.Drawing.Size(134, 198)
        Me.GCAsigMercado.TabIndex = 1
        Me.GCAsigMercado.Text = "Mercado"
        '
        'Dev_lstAsigMercado
        '
        Me.Dev_lstAsigMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigMercado.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigMercado.Name = "Dev_lstAsigMercado"
        Me.Dev_lstAsigMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigMercado.Size = New System.Drawing.Size(130, 168)
        Me.Dev_lstAsigMercado.TabIndex = 0
        '
        'rgSeg
        '
        Me.rgSeg.EditValue = CType(0S, Short)
        Me.rgSeg.Location = New System.Drawing.Point(6, 6)
        Me.rgSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rgSeg.Name = "rgSeg"
        Me.rgSeg.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0S, Short), "Todos"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1S, Short), "Sin Seg.")})
        Me.rgSeg.Size = New System.Drawing.Size(135, 66)
        Me.rgSeg.TabIndex = 0
        '
        'Dev_Gb1
        '
        Me.Dev_Gb1.Controls.Add(Me.Dev_BtnUpdate)
        Me.Dev_Gb1.Controls.Add(Me.Dev_BtnCancelar)
        Me.Dev_Gb1.Controls.Add(Me.Dev_Cont2)
        Me.Dev_Gb1.Controls.Add(Me.Dev_Cont1)
        Me.Dev_Gb1.Location = New System.Drawing.Point(642, 298)
        Me.Dev_Gb1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Gb1.Name = "Dev_Gb1"
        Me.Dev_Gb1.Size = New System.Drawing.Size(406, 207)
        Me.Dev_Gb1.TabIndex = 124
        Me.Dev_Gb1.Text = "Nuevo segmento o editar"
        '
        'Dev_BtnUpdate
        '
        Me.Dev_BtnUpdate.Location = New System.Drawing.Point(320, 162)
        Me.Dev_BtnUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnUpdate.Name = "Dev_BtnUpdate"
        Me.Dev_BtnUpdate.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnUpdate.TabIndex = 3
        Me.Dev_BtnUpdate.Text = "Aceptar"
        '
        'Dev_BtnCancelar
        '
        Me.Dev_BtnCancelar.Location = New System.Drawing.Point(238, 162)
        Me.Dev_BtnCancelar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnCancelar.Name = "Dev_BtnCancelar"
        Me.Dev_BtnCancelar.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnCancelar.TabIndex = 2
        Me.Dev_BtnCancelar.Text = "Cancelar"
        '
        'Dev_Cont2
        '
        Me.Dev_Cont2.Controls.Add(Me.Dev_TxtNombre)
        Me.Dev_Cont2.Controls.Add(Me.Dev_lblGb1Nombre)
        Me.Dev_Cont2.Location = New System.Drawing.Point(12, 100)
        Me.Dev_Cont2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont2.Name = "Dev_Cont2"
        Me.Dev_Cont2.ShowCaption = False
        Me.Dev_Cont2.Size = New System.Drawing.Size(383, 38)
        Me.Dev_Cont2.TabIndex = 1
        Me.Dev_Cont2.Text = "GroupControl1"
        '
        'Dev_TxtNombre
        '
        Me.Dev_TxtNombre.Location = New System.Drawing.Point(97, 7)
        Me.Dev_TxtNombre.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TxtNombre.Name = "Dev_TxtNombre"
        Me.Dev_TxtNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_TxtNombre.Size = New System.Drawing.Size(278, 22)
        Me.Dev_TxtNombre.TabIndex = 3
        '
        'Dev_lblGb1Nombre
        '
        Me.Dev_lblGb1Nombre.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb1Nombre.Appearance.Options.UseFont = True
        Me.Dev_lblGb1Nombre.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb1Nombre.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb1Nombre.Name = "Dev_lblGb1Nombre"
        Me.Dev_lblGb1Nombre.Size = New System.Drawing.Size(61, 17)
        Me.Dev_lblGb1Nombre.TabIndex = 2
        Me.Dev_lblGb1Nombre.Text = "Nombre:"
        '
        'Dev_Cont1
        '
        Me.Dev_Cont1.Controls.Add(Me.Dev_TxtN)
        Me.Dev_Cont1.Controls.Add(Me.Dev_lblGb1Num)
        Me.Dev_Cont1.Location = New System.Drawing.Point(12, 54)
        Me.Dev_Cont1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont1.Name = "Dev_Cont1"
        Me.Dev_Cont1.ShowCaption = False
        Me.Dev_Cont1.Size = New System.Drawing.Size(383, 38)
        Me.Dev_Cont1.TabIndex = 0
        Me.Dev_Cont1.Text = "GroupControl1"
        '
        'Dev_TxtN
        '
        Me.Dev_TxtN.Location = New System.Drawing.Point(97, 7)
        Me.Dev_TxtN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TxtN.Name = "Dev_TxtN"
        Me.Dev_TxtN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_TxtN.Size = New System.Drawing.Size(278, 22)
        Me.Dev_TxtN.TabIndex = 3
        '
        'Dev_lblGb1Num
        '
        Me.Dev_lblGb1Num.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb1Num.Appearance.Options.UseFont = True
        Me.Dev_lblGb1Num.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb1Num.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb1Num.Name = "Dev_lblGb1Num"
        Me.Dev_lblGb1Num.Size = New System.Drawing.Size(24, 17)
        Me.Dev_lblGb1Num.TabIndex = 2
        Me.Dev_lblGb1Num.Text = "Nº:"
        '
        'Dev_Gb2
        '
        Me.Dev_Gb2.Controls.Add(Me.Dev_BtnBusSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_btnCancelarEI)
        Me.Dev_Gb2.Controls.Add(Me.Dev_BtnImpSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_btnExpSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_Pb)
        Me.Dev_Gb2.Controls.Add(Me.Dev_Cont3)
        Me.Dev_Gb2.Location = New System.Drawing.Point(642, 567)
        Me.Dev_Gb2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Gb2.Name = "Dev_Gb2"
        Me.Dev_Gb2.Size = New System.Drawing.Size(406, 178)
        Me.Dev_Gb2.TabIndex = 125
        Me.Dev_Gb2.Text = "Exportar / Importar Segmentación"
        '
        'Dev_BtnBusSeg
        '
        Me.Dev_BtnBusSeg.Location = New System.Drawing.Point(239, 138)
        Me.Dev_BtnBusSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnBusSeg.Name = "Dev_BtnBusSeg"
        Me.Dev_BtnBusSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnBusSeg.TabIndex = 4
        Me.Dev_BtnBusSeg.Text = "Buscar..."
        '
        'Dev_btnCancelarEI
        '
        Me.Dev_btnCancelarEI.Location = New System.Drawing.Point(157, 138)
        Me.Dev_btnCancelarEI.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnCancelarEI.Name = "Dev_btnCancelarEI"
        Me.Dev_btnCancelarEI.Size = New System.Drawing.Size(75, 28)
        Me.Dev_btnCancelarEI.TabIndex = 3
        Me.Dev_btnCancelarEI.Text = "Cancelar"
        '
        'Dev_BtnImpSeg
        '
        Me.Dev_BtnImpSeg.Location = New System.Drawing.Point(321, 138)
        Me.Dev_BtnImpSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnImpSeg.Name = "Dev_BtnImpSeg"
        Me.Dev_BtnImpSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnImpSeg.TabIndex = 5
        Me.Dev_BtnImpSeg.Text = "Importar"
        '
        'Dev_btnExpSeg
        '
        Me.Dev_btnExpSeg.Location = New System.Drawing.Point(321, 138)
        Me.Dev_btnExpSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnExpSeg.Name = "Dev_btnExpSeg"
        Me.Dev_btnExpSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_btnExpSeg.TabIndex = 7
        Me.Dev_btnExpSeg.Text = "Exportar"
        '
        'Dev_Pb
        '
        Me.Dev_Pb.Location = New System.Drawing.Point(7, 110)
        Me.Dev_Pb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Pb.Name = "Dev_Pb"
        Me.Dev_Pb.Size = New System.Drawing.Size(388, 22)
        Me.Dev_Pb.TabIndex = 6
        Me.Dev_Pb.Visible = False
        '
        'Dev_Cont3
        '
        Me.Dev_Cont3.Controls.Add(Me.Dev_txtRuta)
        Me.Dev_Cont3.Controls.Add(Me.Dev_lblGb2Ruta)
        Me.Dev_Cont3.Location = New System.Drawing.Point(7, 38)
        Me.Dev_Cont3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont3.Name = "Dev_Cont3"
        Me.Dev_Cont3.ShowCaption = False
        Me.Dev_Cont3.Size = New System.Drawing.Size(388, 74)
        Me.Dev_Cont3.TabIndex = 1
        Me.Dev_Cont3.Text = "GroupControl1"
        '
        'Dev_txtRuta
        '
        Me.Dev_txtRuta.Location = New System.Drawing.Point(6, 39)
        Me.Dev_txtRuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtRuta.Name = "Dev_txtRuta"
        Me.Dev_txtRuta.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_txtRuta.Size = New System.Drawing.Size(377, 22)
        Me.Dev_txtRuta.TabIndex = 3
        '
        'Dev_lblGb2Ruta
        '
        Me.Dev_lblGb2Ruta.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb2Ruta.Appearance.Options.UseFont = True
        Me.Dev_lblGb2Ruta.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb2Ruta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb2Ruta.Name = "Dev_lblGb2Ruta"
        Me.Dev_lblGb2Ruta.Size = New System.Drawing.Size(113, 17)
        Me.Dev_lblGb2Ruta.TabIndex = 2
        Me.Dev_lblGb2Ruta.Text = "Ruta del fichero:"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnDownload, Me.BarBtnUpload, Me.BarBtnImprimir, Me.BarImgSegmentacion, Me.BarMenuSegmentos, Me.BarMenuSubsegmentos, Me.BarButtonItem2, Me.BarBtnEditarSeg, Me.BarBtnBorrarSeg, Me.BarBtnInsertarSubseg, Me.BarBtnEditarSubseg, Me.BarBtnBorrarSubseg, Me.BarBtnInsertarSeg, Me.BarBtnAsignar, Me.BarBtnBorrar})
        Me.BarManager1.MaxItemId = 47
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3})
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1069, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 791)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1069, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 791)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1069, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 791)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "database-export.png")
        Me.ImageList1.Images.SetKeyName(1, "database-import.png")
        Me.ImageList1.Images.SetKeyName(2, "Territories.png")
        Me.ImageList1.Images.SetKeyName(3, "printer.png")
        Me.ImageList1.Images.SetKeyName(4, "configuration-24x24.png")
        Me.ImageList1.Images.SetKeyName(5, "database_delete.png")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "Pin.png")
        Me.ImageList1.Images.SetKeyName(9, "taller_editar.png")
        '
        'BarBtnDownload
        '
        Me.BarBtnDownload.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnDownload.Caption = "Mantener"
        Me.BarBtnDownload.Id = 4
        Me.BarBtnDownload.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.database_import
        Me.BarBtnDownload.Name = "BarBtnDownload"
        Me.BarBtnDownload.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem1.Appearance.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem1.Appearance.Options.UseImage = True
        ToolTipTitleItem1.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem1.Text = "Download"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "           Actualizar la Segmentación del " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Usuario con la Segmentación " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seleccionada" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "                                                Simmix_Seg"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarBtnDownload.SuperTip = SuperToolTip1
        '
        'BarBtnUpload
        '
        Me.BarBtnUpload.Caption = "Publicar"
        Me.BarBtnUpload.Id = 5
        Me.BarBtnUpload.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.database_export
        Me.BarBtnUpload.Name = "BarBtnUpload"
        Me.BarBtnUpload.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem3.Appearance.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem3.Appearance.Options.UseImage = True
        ToolTipTitleItem3.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem3.Text = "Upload"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "           Actualizar la Segmentación " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seleccionada con la Segmentación " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "actual del Usuario" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "                                            Simmix_Seg"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.BarBtnUpload.SuperTip = SuperToolTip2
        '
        'BarBtnImprimir
        '
        Me.BarBtnImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnImprimir.Id = 11
        Me.BarBtnImprimir.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.printer
        Me.BarBtnImprimir.Name = "BarBtnImprimir"
        ToolTipTitleItem5.Appearance.Image = Global.SIMMIX.My.Resources.Resources.printer
        ToolTipTitleItem5.Appearance.Options.UseImage = True
        ToolTipTitleItem5.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.printer
        ToolTipTitleItem5.Text = "Imprimir"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "           Exportar o Imprimir " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "grid de datos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "                              Simmix_Seg"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.BarBtnImprimir.SuperTip = SuperToolTip3
        '
        'BarImgSegmentacion
        '
        Me.BarImgSegmentacion.Id = 16
        Me.BarImgSegmentacion.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.user_oxygen
        Me.BarImgSegmentacion.Name = "BarImgSegmentacion"
        Me.BarImgSegmentacion.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'BarMenuSegmentos
        '
        Me.BarMenuSegmentos.Caption = "Segmentos"
        Me.BarMenuSegmentos.Id = 17
        Me.BarMenuSegmentos.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarSeg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarSeg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarSeg, True)})
        Me.BarMenuSegmentos.Name = "BarMenuSegmentos"
        ToolTipTitleItem7.Appearance.Image = Global.SIMMIX.My.Resources.Resources.user_oxygen
        ToolTipTitleItem7.Appearance.Options.UseImage = True
        ToolTipTitleItem7.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.user_oxygen
        ToolTipTitleItem7.Text = "Segmentos"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "           Insertar, Editar o Borrar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "un segmento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "                                      Simmix_Seg"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.BarMenuSegmentos.SuperTip = SuperToolTip4
        '
        'BarBtnInsertarSeg
        '
        Me.BarBtnInsertarSeg.Caption = "Insertar segmento..."
        Me.BarBtnInsertarSeg.Id = 42
        Me.BarBtnInsertarSeg.Name = "BarBtnInsertarSeg"
        '
        'BarBtnEditarSeg
        '
        Me.BarBtnEditarSeg.Caption = "Editar segmento..."
        Me.BarBtnEditarSeg.Id = 36
        Me.BarBtnEditarSeg.Name = "BarBtnEditarSeg"
        '
        'BarBtnBorrarSeg
        '
        Me.BarBtnBorrarSeg.Caption = "Borrar segmento..."
        Me.BarBtnBorrarSeg.Id = 37
        Me.BarBtnBorrarSeg.Name = "BarBtnBorrarSeg"
        '
        'BarMenuSubsegmentos
        '
        Me.BarMenuSubsegmentos.Caption = "Subsegmentos"
        Me.BarMenuSubsegmentos.Id = 18
        Me.BarMenuSubsegmentos.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarSubseg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarSubseg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarSubseg, True)})
        Me.BarMenuSubsegmentos.Name = "BarMenuSubsegmentos"
        ToolTipTitleItem9.Appearance.Image = Global.SIMMIX.My.Resources.Resources.user_oxygen
        ToolTipTitleItem9.Appearance.Options.UseImage = True
        ToolTipTitleItem9.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.user_oxygen
        ToolTipTitleItem9.Text = "Subsegmentos"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "           Insertar, Editar o Borrar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "un subsegmento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "                                       Simmix_Seg"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.BarMenuSubsegmentos.SuperTip = SuperToolTip5
        '
        'BarBtnInsertarSubseg
        '
        Me.BarBtnInsertarSubseg.Caption = "Insertar subsegmento..."
        Me.BarBtnInsertarSubseg.Id = 38
        Me.BarBtnInsertarSubseg.Name = "BarBtnInsertarSubseg"
        '
        'BarBtnEditarSubseg
        '
        Me.BarBtnEditarSubseg.Caption = "Editar subsegmento..."
        Me.BarBtnEditarSubseg.Id = 39
        Me.BarBtnEditarSubseg.Name = "BarBtnEditarSubseg"
        '
        'BarBtnBorrarSubseg
        '
        Me.BarBtnBorrarSubseg.Caption = "Borrar subsegmento..."
        Me.BarBtnBorrarSubseg.Id = 40
        Me.BarBtnBorrarSubseg.Name = "BarBtnBorrarSubseg"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Insertar segmento..."
        Me.BarButtonItem2.Id = 34
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarBtnAsignar
        '
        Me.BarBtnAsignar.Caption = "Asignar"
        Me.BarBtnAsignar.Id = 43
        Me.BarBtnAsignar.ImageOptions.Image = CType(resources.GetObject("BarBtnAsignar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnAsignar.Name = "BarBtnAsignar"
        Me.BarBtnAsignar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem11.Text = "Asignar"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "           Traspasar versiones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "entre subsegmentos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "                                 Simmix_Seg"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.BarBtnAsignar.SuperTip = SuperToolTip6
        '
        'BarBtnBorrar
        '
        Me.BarBtnBorrar.Caption = "Borrar"
        Me.BarBtnBorrar.Id = 46
        Me.BarBtnBorrar.ImageOptions.ImageIndex = 5
        Me.BarBtnBorrar.Name = "BarBtnBorrar"
        Me.BarBtnBorrar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem13.Appearance.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem13.Appearance.Options.UseImage = True
        ToolTipTitleItem13.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.database
        ToolTipTitleItem13.Text = "Eliminar"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "          Eliminar Segmentación " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "                             Simmix_Seg" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.BarBtnBorrar.SuperTip = SuperToolTip7
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Caption = ""
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        Me.RepositoryItemCheckEdit2.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.[Default]
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.Caption = ""
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        Me.RepositoryItemCheckEdit3.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.[Default]
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "     "
        Me.BarStaticItem1.Id = 19
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'lblNombreEmpresa
        '
        Me.lblNombreEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreEmpresa.Appearance.Options.UseFont = True
        Me.lblNombreEmpresa.Location = New System.Drawing.Point(128, 62)
        Me.lblNombreEmpresa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblNombreEmpresa.Name = "lblNombreEmpresa"
        Me.lblNombreEmpresa.Size = New System.Drawing.Size(69, 18)
        Me.lblNombreEmpresa.TabIndex = 131
        Me.lblNombreEmpresa.Text = "Empresa:"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Appearance.Options.UseFont = True
        Me.lblEmpresa.Location = New System.Drawing.Point(9, 62)
        Me.lblEmpresa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(110, 18)
        Me.lblEmpresa.TabIndex = 130
        Me.lblEmpresa.Text = "Segmentación:"
        '
        'lblDatoLastMod
        '
        Me.lblDatoLastMod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatoLastMod.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatoLastMod.Appearance.Options.UseFont = True
        Me.lblDatoLastMod.Location = New System.Drawing.Point(817, 84)
        Me.lblDatoLastMod.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDatoLastMod.Name = "lblDatoLastMod"
        Me.lblDatoLastMod.Size = New System.Drawing.Size(65, 17)
        Me.lblDatoLastMod.TabIndex = 135
        Me.lblDatoLastMod.Text = "Empresa:"
        Me.lblDatoLastMod.Visible = False
        '
        'lblLastMod
        '
        Me.lblLastMod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastMod.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastMod.Appearance.Options.UseFont = True
        Me.lblLastMod.Location = New System.Drawing.Point(591, 84)
        Me.lblLastMod.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblLastMod.Name = "lblLastMod"
        Me.lblLastMod.Size = New System.Drawing.Size(216, 17)
        Me.lblLastMod.TabIndex = 134
        Me.lblLastMod.Text = "Fecha de la última modificación:"
        Me.lblLastMod.Visible = False
        '
        'lblDatoFechaDesc
        '
        Me.lblDatoFechaDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatoFechaDesc.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatoFechaDesc.Appearance.Options.UseFont = True
        Me.lblDatoFechaDesc.Location = New System.Drawing.Point(817, 59)
        Me.lblDatoFechaDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDatoFechaDesc.Name = "lblDatoFechaDesc"
        Me.lblDatoFechaDesc.Size = New System.Drawing.Size(65, 17)
        Me.lblDatoFechaDesc.TabIndex = 133
        Me.lblDatoFechaDesc.Text = "Empresa:"
        Me.lblDatoFechaDesc.Visible = False
        '
        'lblFechaDescarga
        '
        Me.lblFechaDescarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFechaDescarga.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaDescarga.Appearance.Options.UseFont = True
        Me.lblFechaDescarga.Location = New System.Drawing.Point(674, 59)
        Me.lblFechaDescarga.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblFechaDescarga.Name = "lblFechaDescarga"
        Me.lblFechaDescarga.Size = New System.Drawing.Size(132, 17)
        Me.lblFechaDescarga.TabIndex = 132
        Me.lblFechaDescarga.Text = "Fecha de descarga:"
        Me.lblFechaDescarga.Visible = False
        '
        'chkUnirFilas
        '
        Me.chkUnirFilas.AutoSize = True
        Me.chkUnirFilas.Location = New System.Drawing.Point(947, 66)
        Me.chkUnirFilas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUnirFilas.Name = "chkUnirFilas"
        Me.chkUnirFilas.Size = New System.Drawing.Size(82, 21)
        Me.chkUnirFilas.TabIndex = 140
        Me.chkUnirFilas.Text = "Unir Filas"
        Me.chkUnirFilas.UseVisualStyleBackColor = True
        '
        'chkMostrarTodas
        '
        Me.chkMostrarTodas.AutoSize = True
        Me.chkMostrarTodas.Location = New System.Drawing.Point(947, 91)
        Me.chkMostrarTodas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMostrarTodas.Name = "chkMostrarTodas"
        Me.chkMostrarTodas.Size = New System.Drawing.Size(117, 21)
        Me.chkMostrarTodas.TabIndex = 141
        Me.chkMostrarTodas.Text = "Mostrar Todas"
        Me.chkMostrarTodas.UseVisualStyleBackColor = True
        '
        'tnpMenu
        '
        Me.tnpMenu.AllowGlyphSkinning = True
        Me.tnpMenu.Buttons.Add(Me.navAsignar)
        Me.tnpMenu.Buttons.Add(Me.navMantener)
        Me.tnpMenu.Buttons.Add(Me.navBorrar)
        Me.tnpMenu.Buttons.Add(Me.tilenavSegmentos)
        Me.tnpMenu.Buttons.Add(Me.tilenavSubSeg)
        Me.tnpMenu.Buttons.Add(Me.navImprimir)
        Me.tnpMenu.Buttons.Add(Me.navPublicar)
        Me.tnpMenu.DefaultCategory.Name = "TileNavCategory1"
        Me.tnpMenu.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.tnpMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.tnpMenu.Location = New System.Drawing.Point(0, 0)
        Me.tnpMenu.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tnpMenu.Name = "tnpMenu"
        Me.tnpMenu.Size = New System.Drawing.Size(1069, 49)
        Me.tnpMenu.TabIndex = 146
        Me.tnpMenu.Text = "TileNavPane1"
        '
        'navAsignar
        '
        Me.navAsignar.Caption = "Asignar"
        Me.navAsignar.ImageOptions.Image = CType(resources.GetObject("navAsignar.ImageOptions.Image"), System.Drawing.Image)
        Me.navAsignar.Name = "navAsignar"
        '
        'navMantener
        '
        Me.navMantener.Caption = "Editar"
        Me.navMantener.ImageOptions.Image = CType(resources.GetObject("navMantener.ImageOptions.Image"), System.Drawing.Image)
        Me.navMantener.Name = "navMantener"
        ToolTipTitleItem15.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipTitleItem15.Appearance.Options.UseImage = True
        ToolTipTitleItem15.ImageOptions.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipTitleItem15.Text = "Editar Segmentación"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = resources.GetString("ToolTipItem1.Text")
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "                                                                                SIMMIX"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.navMantener.SuperTip = SuperToolTip8
        '
        'navBorrar
        '
        Me.navBorrar.Caption = "Borrar"
        Me.navBorrar.ImageOptions.Image = CType(resources.GetObject("navBorrar.ImageOptions.Image"), System.Drawing.Image)
        Me.navBorrar.Name = "navBorrar"
        '
        'tilenavSegmentos
        '
        Me.tilenavSegmentos.Caption = "Segmentos"
        Me.tilenavSegmentos.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.tilenavSegmentos.ImageOptions.Image = CType(resources.GetObject("tilenavSegmentos.ImageOptions.Image"), System.Drawing.Image)
        Me.tilenavSegmentos.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.segInsertar, Me.segEditar, Me.segBorrar})
        Me.tilenavSegmentos.Name = "tilenavSegmentos"
        Me.tilenavSegmentos.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'segInsertar
        '
        Me.segInsertar.Caption = "Insertar"
        Me.segInsertar.Name = "segInsertar"
        Me.segInsertar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.segInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.ImageOptions.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        TileItemElement1.Text = "Insertar"
        Me.segInsertar.Tile.Elements.Add(TileItemElement1)
        Me.segInsertar.Tile.Name = "TileBarItem1"
        '
        'segEditar
        '
        Me.segEditar.Caption = "Editar"
        Me.segEditar.Name = "segEditar"
        Me.segEditar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.segEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.ImageOptions.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        TileItemElement2.Text = "Editar"
        Me.segEditar.Tile.Elements.Add(TileItemElement2)
        Me.segEditar.Tile.Name = "TileBarItem2"
        '
        'segBorrar
        '
        Me.segBorrar.Caption = "Borrar"
        Me.segBorrar.Name = "segBorrar"
        Me.segBorrar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.segBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement3.ImageOptions.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        TileItemElement3.Text = "Borrar"
        Me.segBorrar.Tile.Elements.Add(TileItemElement3)
        Me.segBorrar.Tile.Name = "TileBarItem3"
        '
        'tilenavSubSeg
        '
        Me.tilenavSubSeg.Caption = "SubSegmentos"
        Me.tilenavSubSeg.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.tilenavSubSeg.ImageOptions.Image = CType(resources.GetObject("tilenavSubSeg.ImageOptions.Image"), System.Drawing.Image)
        Me.tilenavSubSeg.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.subsegInsertar, Me.subsegEditar, Me.subsegBorrar})
        Me.tilenavSubSeg.Name = "tilenavSubSeg"
        Me.tilenavSubSeg.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'subsegInsertar
        '
        Me.subsegInsertar.Caption = "Insertar"
        Me.subsegInsertar.Name = "subsegInsertar"
        Me.subsegInsertar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.subsegInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement4.ImageOptions.Image = CType(resources.GetObject("resource.Image5"), System.Drawing.Image)
        TileItemElement4.Text = "Insertar"
        Me.subsegInsertar.Tile.Elements.Add(TileItemElement4)
        Me.subsegInsertar.Tile.Name = "TileBarItem4"
        '
        'subsegEditar
        '
        Me.subsegEditar.Caption = "Editar"
        Me.subsegEditar.Name = "subsegEditar"
        Me.subsegEditar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.subsegEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.ImageOptions.Image = CType(resources.GetObject("resource.Image6"), System.Drawing.Image)
        TileItemElement5.Text = "Editar"
        Me.subsegEditar.Tile.Elements.Add(TileItemElement5)
        Me.subsegEditar.Tile.Name = "TileBarItem5"
        '
        'subsegBorrar
        '
        Me.subsegBorrar.Caption = "Borrar"
        Me.subsegBorrar.Name = "subsegBorrar"
        Me.subsegBorrar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.subsegBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement6.ImageOptions.Image = CType(resources.GetObject("resource.Image7"), System.Drawing.Image)
        TileItemElement6.Text = "Borrar"
        Me.subsegBorrar.Tile.Elements.Add(TileItemElement6)
        Me.subsegBorrar.Tile.Name = "TileBarItem6"
        '
        'navImprimir
        '
        Me.navImprimir.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.navImprimir.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.navImprimir.ImageOptions.Image = CType(resources.GetObject("navImprimir.ImageOptions.Image"), System.Drawing.Image)
        Me.navImprimir.Name = "navImprimir"
        '
        'navPublicar
        '
        Me.navPublicar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.navPublicar.Caption = "Publicar"
        Me.navPublicar.ImageOptions.Image = CType(resources.GetObject("navPublicar.ImageOptions.Image"), System.Drawing.Image)
        Me.navPublicar.Name = "navPublicar"
        ToolTipTitleItem17.Appearance.Image = CType(resources.GetObject("resource.Image8"), System.Drawing.Image)
        ToolTipTitleItem17.Appearance.Options.UseImage = True
        ToolTipTitleItem17.ImageOptions.Image = CType(resources.GetObject("resource.Image9"), System.Drawing.Image)
        ToolTipTitleItem17.Text = "Publicar Segmentación"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = resources.GetString("ToolTipItem2.Text")
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "                                                                        SIMMIX        "
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.navPublicar.SuperTip = SuperToolTip9
        '
        'frmSegmentacionNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1069, 791)
        Me.Controls.Add(Me.tnpMenu)
        Me.Controls.Add(Me.chkMostrarTodas)
        Me.Controls.Add(Me.chkUnirFilas)
        Me.Controls.Add(Me.lblDatoLastMod)
        Me.Controls.Add(Me.lblLastMod)
        Me.Controls.Add(Me.lblDatoFechaDesc)
        Me.Controls.Add(Me.lblFechaDescarga)
        Me.Controls.Add(Me.lblNombreEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Dev_Gb1)
        Me.Controls.Add(Me.Dev_Gb2)
        Me.Controls.Add(Me.Dev_DockTab)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmSegmentacionNew.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmSegmentacionNew.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSegmentacionNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mantenimiento de Segmentación"
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_DockTab.ResumeLayout(False)
        Me.Dev_TabCliente.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.grdCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCSubSegmento.ResumeLayout(False)
        CType(Me.Dev_lstSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCSegmento.ResumeLayout(False)
        CType(Me.Dev_lstSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMercado.ResumeLayout(False)
        CType(Me.Dev_lstMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabSegmentacion.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigSerieAnio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigSerieMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigPeso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigCambio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigCv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigBodytype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_lstAsigModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigCambio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigAñoSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigMesSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigPeso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigCV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigBodytype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigModelo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigModelo.ResumeLayout(False)
        CType(Me.Dev_lstAsigModelo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigMarca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigMarca.ResumeLayout(False)
        CType(Me.Dev_lstAsigMarca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigSubsegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigSubsegmento.ResumeLayout(False)
        CType(Me.Dev_lstAsigSubsegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigSegmento.ResumeLayout(False)
        CType(Me.Dev_lstAsigSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigMercado.ResumeLayout(False)
        CType(Me.Dev_lstAsigMercado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgSeg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Gb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Gb1.ResumeLayout(False)
        CType(Me.Dev_Cont2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont2.ResumeLayout(False)
        Me.Dev_Cont2.PerformLayout()
        CType(Me.Dev_TxtNombre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Cont1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont1.ResumeLayout(False)
        Me.Dev_Cont1.PerformLayout()
        CType(Me.Dev_TxtN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Gb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Gb2.ResumeLayout(False)
        CType(Me.Dev_Pb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Cont3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont3.ResumeLayout(False)
        Me.Dev_Cont3.PerformLayout()
        CType(Me.Dev_txtRuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
