Partial Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvasiones))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RepositoryItemMarqueeProgressBar4 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Image32 = New System.Windows.Forms.ImageList(Me.components)
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageCons = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarDataUntil = New DevExpress.XtraBars.BarStaticItem()
        Me.BarRed = New DevExpress.XtraBars.BarStaticItem()
        Me.BarSeg = New DevExpress.XtraBars.BarStaticItem()
        Me.BarUser = New DevExpress.XtraBars.BarStaticItem()
        Me.BarTerr = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarMesCerrado = New DevExpress.XtraBars.BarCheckItem()
        Me.BarAñoCerrado = New DevExpress.XtraBars.BarCheckItem()
        Me.BarAñoMovil = New DevExpress.XtraBars.BarCheckItem()
        Me.BarMesCurso = New DevExpress.XtraBars.BarCheckItem()
        Me.BarAñoCurso = New DevExpress.XtraBars.BarCheckItem()
        Me.BarMenuConsultas = New DevExpress.XtraBars.BarSubItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.BarBtnLiberar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.chkPrevisiones = New DevExpress.XtraBars.BarCheckItem()
        Me.barBtnGenerar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPob = New DevExpress.XtraBars.BarButtonItem()
        Me.BarHastaHoy = New DevExpress.XtraBars.BarCheckItem()
        Me.BarHastaMesCerrado = New DevExpress.XtraBars.BarCheckItem()
        Me.RepositoryItemMarqueeProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.RepositoryItemMarqueeProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.RepositoryItemMarqueeProgressBar3 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.PbCargando = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.PopVentas = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.pnlSeleccion = New DevExpress.XtraEditors.PanelControl()
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.NavGenerar = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.GenerarPumpIn = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.GenerarPumpOut = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavConcesiones = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavHelp = New DevExpress.XtraBars.Navigation.NavButton()
        Me.Logo1 = New System.Windows.Forms.PictureBox()
        Me.GrpHasta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMesHasta = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_LstAñoHasta = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpDesde = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMesDesde = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_LstAñoDesde = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabTerritorio = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.grpPtosVenta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPtosVenta = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_txtFiltro = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblFiltro = New DevExpress.XtraEditors.LabelControl()
        Me.GrpCP = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCP = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMunicipio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMunicipio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpProvincia = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstProvincia = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpZonas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpRegiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstRegiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabProducto = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpVersion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstVersion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPromocion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPromocion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPrecio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPrecio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPeso = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPeso = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCambio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCambio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpNumCil = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstNumCil = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCV = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCV = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCC = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCC = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpFuel = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstFuel = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpTraccion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstTraccion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpNPtas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstNPtas = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpBodytype = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstBodyType = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpModelYear = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstModelYear = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpEmisiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstEmisiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSerieAño = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSerieAño = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSerieMes = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSerieMes = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpModelo = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstModelo = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSegCC = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSegCC = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMarca = New DevExpress.XtraEditors.GroupControl()
        Me.btnMarcasFavoritas = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_LstMarca = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMercado = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMercado = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSubSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSubSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpLicencias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstLicencias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.BtnMapaIndices = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnInf = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnCadena = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnMapas = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnEfectividad = New Nevron.UI.WinForm.Controls.NButton()
        Me.HbTotalTerritorio = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnInforme1 = New Nevron.UI.WinForm.Controls.NButton()
        Me.HbTotalProducto = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnLimpiar = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnConsultas = New Nevron.UI.WinForm.Controls.NButton()
        Me.BarBtnLimpiar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuSeleccionTiempo = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInf = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnTramos = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTotalTerritorio = New DevExpress.XtraBars.BarCheckItem()
        Me.BarTotalProducto = New DevExpress.XtraBars.BarCheckItem()
        Me.IC = New ZENVORIO.InicioCubo()
        CType(Me.RepositoryItemMarqueeProgressBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbCargando, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeleccion.SuspendLayout()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpHasta.SuspendLayout()
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpDesde.SuspendLayout()
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabControl.SuspendLayout()
        Me.Dev_TabTerritorio.SuspendLayout()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConcesiones.SuspendLayout()
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPtosVenta.SuspendLayout()
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_txtFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCP.SuspendLayout()
        CType(Me.Dev_LstCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMunicipio.SuspendLayout()
        CType(Me.Dev_LstMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpProvincia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProvincia.SuspendLayout()
        CType(Me.Dev_LstProvincia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpZonas.SuspendLayout()
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRegiones.SuspendLayout()
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabProducto.SuspendLayout()
        CType(Me.GrpVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpVersion.SuspendLayout()
        CType(Me.Dev_LstVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPromocion.SuspendLayout()
        CType(Me.Dev_LstPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPrecio.SuspendLayout()
        CType(Me.Dev_LstPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPeso.SuspendLayout()
        CType(Me.Dev_LstPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCambio.SuspendLayout()
        CType(Me.Dev_LstCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpNumCil.SuspendLayout()
        CType(Me.Dev_LstNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCV.SuspendLayout()
        CType(Me.Dev_LstCV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCC.SuspendLayout()
        CType(Me.Dev_LstCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFuel.SuspendLayout()
        CType(Me.Dev_LstFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTraccion.SuspendLayout()
        CType(Me.Dev_LstTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpNPtas.SuspendLayout()
        CType(Me.Dev_LstNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpBodytype, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBodytype.SuspendLayout()
        CType(Me.Dev_LstBodyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpModelYear.SuspendLayout()
        CType(Me.Dev_LstModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpEmisiones.SuspendLayout()
        CType(Me.Dev_LstEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSerieAño, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSerieAño.SuspendLayout()
        CType(Me.Dev_LstSerieAño, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSerieMes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSerieMes.SuspendLayout()
        CType(Me.Dev_LstSerieMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpModelo.SuspendLayout()
        CType(Me.Dev_LstModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSegCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSegCC.SuspendLayout()
        CType(Me.Dev_LstSegCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMarca.SuspendLayout()
        CType(Me.Dev_LstMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMercado.SuspendLayout()
        CType(Me.Dev_LstMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSubSegmento.SuspendLayout()
        CType(Me.Dev_LstSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpLicencias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpLicencias.SuspendLayout()
        CType(Me.Dev_LstLicencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSegmento.SuspendLayout()
        CType(Me.Dev_LstSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemMarqueeProgressBar4
        '
        Me.RepositoryItemMarqueeProgressBar4.Name = "RepositoryItemMarqueeProgressBar4"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.Color.Navy
        Me.ToolStripSeparator1.ForeColor = System.Drawing.Color.Navy
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(141, 6)
        '
        'Image32
        '
        Me.Image32.ImageStream = CType(resources.GetObject("Image32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image32.TransparentColor = System.Drawing.Color.Transparent
        Me.Image32.Images.SetKeyName(0, "Totales.png")
        Me.Image32.Images.SetKeyName(1, "Totales_2.png")
        Me.Image32.Images.SetKeyName(2, "Library-Folder-48x48.png")
        Me.Image32.Images.SetKeyName(3, "cubo_2.png")
        Me.Image32.Images.SetKeyName(4, "cubo.png")
        '
        'Image48
        '
        Me.Image48.ImageStream = CType(resources.GetObject("Image48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image48.TransparentColor = System.Drawing.Color.Transparent
        Me.Image48.Images.SetKeyName(0, "cubo.png")
        Me.Image48.Images.SetKeyName(1, "cubo_2.png")
        Me.Image48.Images.SetKeyName(2, "Windows-Turn-Off-48x48.png")
        Me.Image48.Images.SetKeyName(3, "Papelera.jpg")
        Me.Image48.Images.SetKeyName(4, "Informe_Cubo.png")
        Me.Image48.Images.SetKeyName(5, "Informe_Cubo_2.png")
        Me.Image48.Images.SetKeyName(6, "OLAP_Image_3.png")
        Me.Image48.Images.SetKeyName(7, "OLAP_Image_4.png")
        Me.Image48.Images.SetKeyName(8, "Papelera_transparente.png")
        Me.Image48.Images.SetKeyName(9, "OLAP_Image_transparente.png")
        Me.Image48.Images.SetKeyName(10, "OLAP_Image_3_48.png")
        Me.Image48.Images.SetKeyName(11, "Trash-48x48.png")
        '
        'ImageCons
        '
        Me.ImageCons.ImageStream = CType(resources.GetObject("ImageCons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageCons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageCons.Images.SetKeyName(0, "folder-horizontal.png")
        Me.ImageCons.Images.SetKeyName(1, "script-text.png")
        Me.ImageCons.Images.SetKeyName(2, "Actions-office-chart-pie-icon.png")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCons
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarMesCerrado, Me.BarAñoCerrado, Me.BarAñoMovil, Me.BarMesCurso, Me.BarAñoCurso, Me.BarMenuConsultas, Me.BarRed, Me.BarSeg, Me.BarDataUntil, Me.BarUser, Me.BarEditItem1, Me.BarBtnLiberar, Me.BarButtonItem2, Me.chkPrevisiones, Me.barBtnGenerar, Me.btnPob, Me.BarHastaHoy, Me.BarHastaMesCerrado, Me.BarTerr})
        Me.BarManager1.MaxItemId = 54
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMarqueeProgressBar1, Me.RepositoryItemMarqueeProgressBar2, Me.RepositoryItemMarqueeProgressBar3, Me.PbCargando})
        '
        'Bar1
        '
        Me.Bar1.BarName = "FooterBar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarDataUntil), New DevExpress.XtraBars.LinkPersistInfo(Me.BarRed), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSeg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarUser, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarTerr)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.AllowRename = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "FooterBar"
        '
        'BarDataUntil
        '
        Me.BarDataUntil.Caption = "Data Until:"
        Me.BarDataUntil.Id = 28
        Me.BarDataUntil.ItemAppearance.Normal.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.BarDataUntil.ItemAppearance.Normal.Options.UseFont = True
        Me.BarDataUntil.Name = "BarDataUntil"
        '
        'BarRed
        '
        Me.BarRed.Caption = "Red:"
        Me.BarRed.Id = 23
        Me.BarRed.ItemAppearance.Disabled.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarRed.ItemAppearance.Disabled.Options.UseFont = True
        Me.BarRed.ItemAppearance.Normal.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.BarRed.ItemAppearance.Normal.Options.UseFont = True
        Me.BarRed.Name = "BarRed"
        '
        'BarSeg
        '
        Me.BarSeg.Caption = "Segmentación:"
        Me.BarSeg.Id = 24
        Me.BarSeg.ItemAppearance.Normal.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.BarSeg.ItemAppearance.Normal.Options.UseFont = True
        Me.BarSeg.Name = "BarSeg"
        '
        'BarUser
        '
        Me.BarUser.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarUser.Caption = "User:"
        Me.BarUser.Id = 29
        Me.BarUser.ItemAppearance.Normal.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.BarUser.ItemAppearance.Normal.Options.UseFont = True
        Me.BarUser.Name = "BarUser"
        '
        'BarTerr
        '
        Me.BarTerr.Caption = "Territorio: "
        Me.BarTerr.Id = 53
        Me.BarTerr.ItemAppearance.Normal.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.BarTerr.ItemAppearance.Normal.Options.UseFont = True
        Me.BarTerr.Name = "BarTerr"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1135, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 785)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1135, 30)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 785)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1135, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 785)
        '
        'BarMesCerrado
        '
        Me.BarMesCerrado.Caption = "Mes cerrado"
        Me.BarMesCerrado.Id = 6
        Me.BarMesCerrado.Name = "BarMesCerrado"
        '
        'BarAñoCerrado
        '
        Me.BarAñoCerrado.Caption = "Año a mes cerrado"
        Me.BarAñoCerrado.Id = 7
        Me.BarAñoCerrado.Name = "BarAñoCerrado"
        '
        'BarAñoMovil
        '
        Me.BarAñoMovil.Caption = "Año movil"
        Me.BarAñoMovil.Id = 8
        Me.BarAñoMovil.Name = "BarAñoMovil"
        '
        'BarMesCurso
        '
        Me.BarMesCurso.Caption = "Mes en curso"
        Me.BarMesCurso.Id = 9
        Me.BarMesCurso.Name = "BarMesCurso"
        '
        'BarAñoCurso
        '
        Me.BarAñoCurso.Caption = "Año en curso"
        Me.BarAñoCurso.Id = 10
        Me.BarAñoCurso.Name = "BarAñoCurso"
        '
        'BarMenuConsultas
        '
        Me.BarMenuConsultas.Id = 18
        Me.BarMenuConsultas.ImageOptions.Image = My.Resources.Resources.Library_Folder
        Me.BarMenuConsultas.Name = "BarMenuConsultas"
        Me.BarMenuConsultas.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem2.Appearance.Image = My.Resources.Resources.Library_Folder
        ToolTipTitleItem2.Appearance.Options.UseImage = True
        ToolTipTitleItem2.ImageOptions.Image = My.Resources.Resources.Library_Folder
        ToolTipTitleItem2.Text = "Consultas"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "           Menú de consultas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem1.LeftIndent = 6
        ToolTipTitleItem1.Text = "                                             Simmix"
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        Me.BarMenuConsultas.SuperTip = SuperToolTip1
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "Fetching Data..."
        Me.BarEditItem1.Edit = Me.RepositoryItemMarqueeProgressBar4
        Me.BarEditItem1.Id = 32
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarBtnLiberar
        '
        Me.BarBtnLiberar.Caption = "Limpiar cubo"
        Me.BarBtnLiberar.Id = 41
        Me.BarBtnLiberar.ImageOptions.Image = CType(resources.GetObject("BarBtnLiberar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnLiberar.Name = "BarBtnLiberar"
        ToolTipTitleItem3.Text = "Limpiar cubo"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "   Inicializa las dimensiones y medidas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "del cubo."
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.BarBtnLiberar.SuperTip = SuperToolTip2
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Id = 51
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'chkPrevisiones
        '
        Me.chkPrevisiones.Id = 52
        Me.chkPrevisiones.Name = "chkPrevisiones"
        '
        'barBtnGenerar
        '
        Me.barBtnGenerar.Caption = "bnt"
        Me.barBtnGenerar.Id = 47
        Me.barBtnGenerar.ImageOptions.Image = My.Resources.Resources.table_sheet_plus
        Me.barBtnGenerar.Name = "barBtnGenerar"
        ToolTipTitleItem4.Text = "          Genera el informe y lo añade " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a la ""pantalla de informes""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        Me.barBtnGenerar.SuperTip = SuperToolTip3
        '
        'btnPob
        '
        Me.btnPob.Caption = "btnPob"
        Me.btnPob.Enabled = False
        Me.btnPob.Id = 48
        Me.btnPob.ImageOptions.Image = CType(resources.GetObject("btnPob.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPob.Name = "btnPob"
        ToolTipTitleItem5.Text = "Población"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "          Informes de población, matriculaciones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "y tasas de compra."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "                                        Simmix"
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        SuperToolTip4.Items.Add(ToolTipItem3)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip4.Items.Add(ToolTipTitleItem6)
        Me.btnPob.SuperTip = SuperToolTip4
        '
        'BarHastaHoy
        '
        Me.BarHastaHoy.Caption = "Hasta día de hoy"
        Me.BarHastaHoy.Id = 49
        Me.BarHastaHoy.Name = "BarHastaHoy"
        '
        'BarHastaMesCerrado
        '
        Me.BarHastaMesCerrado.Caption = "Hasta mes cerrado"
        Me.BarHastaMesCerrado.Id = 50
        Me.BarHastaMesCerrado.Name = "BarHastaMesCerrado"
        '
        'RepositoryItemMarqueeProgressBar1
        '
        Me.RepositoryItemMarqueeProgressBar1.Name = "RepositoryItemMarqueeProgressBar1"
        '
        'RepositoryItemMarqueeProgressBar2
        '
        Me.RepositoryItemMarqueeProgressBar2.Name = "RepositoryItemMarqueeProgressBar2"
        '
        'RepositoryItemMarqueeProgressBar3
        '
        Me.RepositoryItemMarqueeProgressBar3.Name = "RepositoryItemMarqueeProgressBar3"
        '
        'PbCargando
        '
        Me.PbCargando.Name = "PbCargando"
        '
        'PopVentas
        '
        Me.PopVentas.Manager = Me.BarManager1
        Me.PopVentas.Name = "PopVentas"
        '
        'PopMenu
        '
        Me.PopMenu.Manager = Me.BarManager1
        Me.PopMenu.Name = "PopMenu"
        '
        'pnlSeleccion
        '
        Me.pnlSeleccion.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlSeleccion.Appearance.Options.UseBackColor = True
        Me.pnlSeleccion.Controls.Add(Me.TileNavPane1)
        Me.pnlSeleccion.Controls.Add(Me.Logo1)
        Me.pnlSeleccion.Controls.Add(Me.GrpHasta)
        Me.pnlSeleccion.Controls.Add(Me.GrpDesde)
        Me.pnlSeleccion.Controls.Add(Me.Dev_TabControl)
        Me.pnlSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.pnlSeleccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlSeleccion.Name = "pnlSeleccion"
        Me.pnlSeleccion.Size = New System.Drawing.Size(1135, 785)
        Me.pnlSeleccion.TabIndex = 7
        '
        'TileNavPane1
        '
        Me.TileNavPane1.Buttons.Add(Me.NavGenerar)
        Me.TileNavPane1.Buttons.Add(Me.NavConcesiones)
        Me.TileNavPane1.Buttons.Add(Me.NavHelp)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(3, 3)
        Me.TileNavPane1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(1129, 49)
        Me.TileNavPane1.TabIndex = 202
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'NavGenerar
        '
        Me.NavGenerar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavGenerar.Caption = "Generar"
        Me.NavGenerar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavGenerar.ImageOptions.Image = CType(resources.GetObject("NavGenerar.ImageOptions.Image"), System.Drawing.Image)
        Me.NavGenerar.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.GenerarPumpIn, Me.GenerarPumpOut})
        Me.NavGenerar.Name = "NavGenerar"
        Me.NavGenerar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'GenerarPumpIn
        '
        Me.GenerarPumpIn.Caption = "Pump In"
        Me.GenerarPumpIn.Name = "GenerarPumpIn"
        Me.GenerarPumpIn.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.GenerarPumpIn.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.ImageOptions.Image = CType(resources.GetObject("GenerarPumpIn.TileImageOptions.Image"), System.Drawing.Image)
        TileItemElement1.Text = "Pump In"
        Me.GenerarPumpIn.Tile.Elements.Add(TileItemElement1)
        Me.GenerarPumpIn.Tile.Name = "TileBarItem1"
        '
        'GenerarPumpOut
        '
        Me.GenerarPumpOut.Caption = "Pump Out"
        Me.GenerarPumpOut.Name = "GenerarPumpOut"
        Me.GenerarPumpOut.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.GenerarPumpOut.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.ImageOptions.Image = CType(resources.GetObject("GenerarPumpOut.TileImageOptions.Image"), System.Drawing.Image)
        TileItemElement2.Text = "Pump Out"
        Me.GenerarPumpOut.Tile.Elements.Add(TileItemElement2)
        Me.GenerarPumpOut.Tile.Name = "TileBarItem2"
        '
        'NavConcesiones
        '
        Me.NavConcesiones.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavConcesiones.Caption = "Concesiones"
        Me.NavConcesiones.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavConcesiones.ImageOptions.Image = CType(resources.GetObject("NavConcesiones.ImageOptions.Image"), System.Drawing.Image)
        Me.NavConcesiones.Name = "NavConcesiones"
        '
        'NavHelp
        '
        Me.NavHelp.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavHelp.Caption = Nothing
        Me.NavHelp.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavHelp.ImageOptions.Image = CType(resources.GetObject("NavHelp.ImageOptions.Image"), System.Drawing.Image)
        Me.NavHelp.Name = "NavHelp"
        '
        'Logo1
        '
        Me.Logo1.Image = CType(resources.GetObject("Logo1.Image"), System.Drawing.Image)
        Me.Logo1.Location = New System.Drawing.Point(13, 608)
        Me.Logo1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Logo1.Name = "Logo1"
        Me.Logo1.Size = New System.Drawing.Size(146, 154)
        Me.Logo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Logo1.TabIndex = 198
        Me.Logo1.TabStop = False
        '
        'GrpHasta
        '
        Me.GrpHasta.Controls.Add(Me.Dev_LstMesHasta)
        Me.GrpHasta.Controls.Add(Me.Dev_LstAñoHasta)
        Me.GrpHasta.Location = New System.Drawing.Point(10, 335)
        Me.GrpHasta.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpHasta.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpHasta.Name = "GrpHasta"
        Me.GrpHasta.Size = New System.Drawing.Size(147, 266)
        Me.GrpHasta.TabIndex = 189
        Me.GrpHasta.Text = "Hasta"
        '
        'Dev_LstMesHasta
        '
        Me.Dev_LstMesHasta.Dock = System.Windows.Forms.DockStyle.Right
        Me.Dev_LstMesHasta.Location = New System.Drawing.Point(63, 32)
        Me.Dev_LstMesHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMesHasta.Name = "Dev_LstMesHasta"
        Me.Dev_LstMesHasta.Size = New System.Drawing.Size(82, 232)
        Me.Dev_LstMesHasta.TabIndex = 2
        '
        'Dev_LstAñoHasta
        '
        Me.Dev_LstAñoHasta.Dock = System.Windows.Forms.DockStyle.Left
        Me.Dev_LstAñoHasta.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstAñoHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAñoHasta.Name = "Dev_LstAñoHasta"
        Me.Dev_LstAñoHasta.Size = New System.Drawing.Size(59, 232)
        Me.Dev_LstAñoHasta.TabIndex = 0
        '
        'GrpDesde
        '
        Me.GrpDesde.Controls.Add(Me.Dev_LstMesDesde)
        Me.GrpDesde.Controls.Add(Me.Dev_LstAñoDesde)
        Me.GrpDesde.Location = New System.Drawing.Point(8, 64)
        Me.GrpDesde.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpDesde.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpDesde.Name = "GrpDesde"
        Me.GrpDesde.Size = New System.Drawing.Size(149, 266)
        Me.GrpDesde.TabIndex = 188
        Me.GrpDesde.Text = "Desde"
        '
        'Dev_LstMesDesde
        '
        Me.Dev_LstMesDesde.Dock = System.Windows.Forms.DockStyle.Right
        Me.Dev_LstMesDesde.Location = New System.Drawing.Point(65, 32)
        Me.Dev_LstMesDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMesDesde.Name = "Dev_LstMesDesde"
        Me.Dev_LstMesDesde.Size = New System.Drawing.Size(82, 232)
        Me.Dev_LstMesDesde.TabIndex = 1
        '
        'Dev_LstAñoDesde
        '
        Me.Dev_LstAñoDesde.Dock = System.Windows.Forms.DockStyle.Left
        Me.Dev_LstAñoDesde.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstAñoDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAñoDesde.Name = "Dev_LstAñoDesde"
        Me.Dev_LstAñoDesde.Size = New System.Drawing.Size(62, 232)
        Me.Dev_LstAñoDesde.TabIndex = 0
        '
        'Dev_TabControl
        '
        Me.Dev_TabControl.Location = New System.Drawing.Point(166, 62)
        Me.Dev_TabControl.LookAndFeel.SkinName = "Office 2013"
        Me.Dev_TabControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Dev_TabControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabControl.Name = "Dev_TabControl"
        Me.Dev_TabControl.SelectedTabPage = Me.Dev_TabTerritorio
        Me.Dev_TabControl.Size = New System.Drawing.Size(960, 548)
        Me.Dev_TabControl.TabIndex = 185
        Me.Dev_TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabProducto, Me.Dev_TabTerritorio})
        '
        'Dev_TabTerritorio
        '
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpConcesiones)
        Me.Dev_TabTerritorio.Controls.Add(Me.grpPtosVenta)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_txtFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_lblFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpCP)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpMunicipio)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpProvincia)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpZonas)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpRegiones)
        Me.Dev_TabTerritorio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabTerritorio.Name = "Dev_TabTerritorio"
        Me.Dev_TabTerritorio.Size = New System.Drawing.Size(958, 518)
        Me.Dev_TabTerritorio.Text = "Selección de Territorio"
        '
        'GrpConcesiones
        '
        Me.GrpConcesiones.Controls.Add(Me.Dev_LstConcesiones)
        Me.GrpConcesiones.Enabled = False
        Me.GrpConcesiones.Location = New System.Drawing.Point(317, 10)
        Me.GrpConcesiones.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpConcesiones.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpConcesiones.Name = "GrpConcesiones"
        Me.GrpConcesiones.Size = New System.Drawing.Size(226, 500)
        Me.GrpConcesiones.TabIndex = 12
        Me.GrpConcesiones.Text = "Concesiones"
        '
        'Dev_LstConcesiones
        '
        Me.Dev_LstConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstConcesiones.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstConcesiones.Name = "Dev_LstConcesiones"
        Me.Dev_LstConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstConcesiones.Size = New System.Drawing.Size(222, 466)
        Me.Dev_LstConcesiones.TabIndex = 0
        '
        'grpPtosVenta
        '
        Me.grpPtosVenta.Controls.Add(Me.Dev_LstPtosVenta)
        Me.grpPtosVenta.Enabled = False
        Me.grpPtosVenta.Location = New System.Drawing.Point(317, 212)
        Me.grpPtosVenta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpPtosVenta.Name = "grpPtosVenta"
        Me.grpPtosVenta.Size = New System.Drawing.Size(226, 123)
        Me.grpPtosVenta.TabIndex = 19
        Me.grpPtosVenta.Text = "Puntos de Venta"
        '
        'Dev_LstPtosVenta
        '
        Me.Dev_LstPtosVenta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPtosVenta.Location = New System.Drawing.Point(3, 21)
        Me.Dev_LstPtosVenta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPtosVenta.Name = "Dev_LstPtosVenta"
        Me.Dev_LstPtosVenta.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPtosVenta.Size = New System.Drawing.Size(220, 99)
        Me.Dev_LstPtosVenta.TabIndex = 0
        '
        'Dev_txtFiltro
        '
        Me.Dev_txtFiltro.Enabled = False
        Me.Dev_txtFiltro.Location = New System.Drawing.Point(780, 484)
        Me.Dev_txtFiltro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtFiltro.MenuManager = Me.BarManager1
        Me.Dev_txtFiltro.Name = "Dev_txtFiltro"
        Me.Dev_txtFiltro.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtFiltro.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtFiltro.Size = New System.Drawing.Size(93, 24)
        Me.Dev_txtFiltro.TabIndex = 18
        '
        'Dev_lblFiltro
        '
        Me.Dev_lblFiltro.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblFiltro.Appearance.Options.UseFont = True
        Me.Dev_lblFiltro.Enabled = False
        Me.Dev_lblFiltro.Location = New System.Drawing.Point(702, 487)
        Me.Dev_lblFiltro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblFiltro.Name = "Dev_lblFiltro"
        Me.Dev_lblFiltro.Size = New System.Drawing.Size(73, 17)
        Me.Dev_lblFiltro.TabIndex = 17
        Me.Dev_lblFiltro.Text = "Filtrar por:"
        '
        'GrpCP
        '
        Me.GrpCP.Controls.Add(Me.Dev_LstCP)
        Me.GrpCP.Enabled = False
        Me.GrpCP.Location = New System.Drawing.Point(880, 10)
        Me.GrpCP.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpCP.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpCP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCP.Name = "GrpCP"
        Me.GrpCP.Size = New System.Drawing.Size(65, 500)
        Me.GrpCP.TabIndex = 14
        Me.GrpCP.Text = "Cp."
        '
        'Dev_LstCP
        '
        Me.Dev_LstCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCP.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstCP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCP.Name = "Dev_LstCP"
        Me.Dev_LstCP.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCP.Size = New System.Drawing.Size(61, 466)
        Me.Dev_LstCP.TabIndex = 0
        '
        'GrpMunicipio
        '
        Me.GrpMunicipio.Controls.Add(Me.Dev_LstMunicipio)
        Me.GrpMunicipio.Enabled = False
        Me.GrpMunicipio.Location = New System.Drawing.Point(703, 10)
        Me.GrpMunicipio.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpMunicipio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpMunicipio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMunicipio.Name = "GrpMunicipio"
        Me.GrpMunicipio.Size = New System.Drawing.Size(173, 457)
        Me.GrpMunicipio.TabIndex = 16
        Me.GrpMunicipio.Text = "Municipio"
        '
        'Dev_LstMunicipio
        '
        Me.Dev_LstMunicipio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMunicipio.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstMunicipio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMunicipio.Name = "Dev_LstMunicipio"
        Me.Dev_LstMunicipio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMunicipio.Size = New System.Drawing.Size(169, 423)
        Me.Dev_LstMunicipio.TabIndex = 0
        '
        'GrpProvincia
        '
        Me.GrpProvincia.Controls.Add(Me.Dev_LstProvincia)
        Me.GrpProvincia.Enabled = False
        Me.GrpProvincia.Location = New System.Drawing.Point(548, 10)
        Me.GrpProvincia.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpProvincia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpProvincia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpProvincia.Name = "GrpProvincia"
        Me.GrpProvincia.Size = New System.Drawing.Size(152, 500)
        Me.GrpProvincia.TabIndex = 15
        Me.GrpProvincia.Text = "Provincia"
        '
        'Dev_LstProvincia
        '
        Me.Dev_LstProvincia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstProvincia.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstProvincia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstProvincia.Name = "Dev_LstProvincia"
        Me.Dev_LstProvincia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstProvincia.Size = New System.Drawing.Size(148, 466)
        Me.Dev_LstProvincia.TabIndex = 0
        '
        'GrpZonas
        '
        Me.GrpZonas.Controls.Add(Me.Dev_LstZonas)
        Me.GrpZonas.Enabled = False
        Me.GrpZonas.Location = New System.Drawing.Point(161, 10)
        Me.GrpZonas.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpZonas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpZonas.Name = "GrpZonas"
        Me.GrpZonas.Size = New System.Drawing.Size(152, 500)
        Me.GrpZonas.TabIndex = 13
        Me.GrpZonas.Text = "Zonas"
        '
        'Dev_LstZonas
        '
        Me.Dev_LstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstZonas.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstZonas.Name = "Dev_LstZonas"
        Me.Dev_LstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstZonas.Size = New System.Drawing.Size(148, 466)
        Me.Dev_LstZonas.TabIndex = 0
        '
        'GrpRegiones
        '
        Me.GrpRegiones.Controls.Add(Me.Dev_LstRegiones)
        Me.GrpRegiones.Enabled = False
        Me.GrpRegiones.Location = New System.Drawing.Point(3, 10)
        Me.GrpRegiones.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpRegiones.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpRegiones.Name = "GrpRegiones"
        Me.GrpRegiones.Size = New System.Drawing.Size(152, 500)
        Me.GrpRegiones.TabIndex = 11
        Me.GrpRegiones.Text = "Regiones"
        '
        'Dev_LstRegiones
        '
        Me.Dev_LstRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRegiones.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstRegiones.Name = "Dev_LstRegiones"
        Me.Dev_LstRegiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRegiones.Size = New System.Drawing.Size(148, 466)
        Me.Dev_LstRegiones.TabIndex = 0
        '
        'Dev_TabProducto
        '
        Me.Dev_TabProducto.Controls.Add(Me.GrpVersion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPromocion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPrecio)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPeso)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCambio)
        Me.Dev_TabProducto.Controls.Add(Me.GrpNumCil)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCV)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCC)
        Me.Dev_TabProducto.Controls.Add(Me.GrpFuel)
        Me.Dev_TabProducto.Controls.Add(Me.GrpTraccion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpNPtas)
        Me.Dev_TabProducto.Controls.Add(Me.GrpBodytype)
        Me.Dev_TabProducto.Controls.Add(Me.GrpModelYear)
        Me.Dev_TabProducto.Controls.Add(Me.GrpEmisiones)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSerieAño)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSerieMes)
        Me.Dev_TabProducto.Controls.Add(Me.GrpModelo)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSegCC)
        Me.Dev_TabProducto.Controls.Add(Me.GrpMarca)
        Me.Dev_TabProducto.Controls.Add(Me.GrpMercado)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSubSegmento)
        Me.Dev_TabProducto.Controls.Add(Me.GrpLicencias)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSegmento)
        Me.Dev_TabProducto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabProducto.Name = "Dev_TabProducto"
        Me.Dev_TabProducto.Size = New System.Drawing.Size(958, 518)
        Me.Dev_TabProducto.Text = "Selección de Producto"
        '
        'GrpVersion
        '
        Me.GrpVersion.Controls.Add(Me.Dev_LstVersion)
        Me.GrpVersion.Location = New System.Drawing.Point(622, 305)
        Me.GrpVersion.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpVersion.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpVersion.Name = "GrpVersion"
        Me.GrpVersion.Size = New System.Drawing.Size(120, 28)
        Me.GrpVersion.TabIndex = 34
        Me.GrpVersion.Text = "Versión"
        '
        'Dev_LstVersion
        '
        Me.Dev_LstVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstVersion.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstVersion.Name = "Dev_LstVersion"
        Me.Dev_LstVersion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstVersion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstVersion.TabIndex = 0
        '
        'GrpPromocion
        '
        Me.GrpPromocion.Controls.Add(Me.Dev_LstPromocion)
        Me.GrpPromocion.Location = New System.Drawing.Point(622, 281)
        Me.GrpPromocion.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpPromocion.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPromocion.Name = "GrpPromocion"
        Me.GrpPromocion.Size = New System.Drawing.Size(120, 28)
        Me.GrpPromocion.TabIndex = 33
        Me.GrpPromocion.Text = "Pr. Desc."
        '
        'Dev_LstPromocion
        '
        Me.Dev_LstPromocion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPromocion.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPromocion.Name = "Dev_LstPromocion"
        Me.Dev_LstPromocion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPromocion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPromocion.TabIndex = 0
        '
        'GrpPrecio
        '
        Me.GrpPrecio.Controls.Add(Me.Dev_LstPrecio)
        Me.GrpPrecio.Location = New System.Drawing.Point(622, 256)
        Me.GrpPrecio.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpPrecio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPrecio.Name = "GrpPrecio"
        Me.GrpPrecio.Size = New System.Drawing.Size(120, 28)
        Me.GrpPrecio.TabIndex = 32
        Me.GrpPrecio.Text = "Precio"
        '
        'Dev_LstPrecio
        '
        Me.Dev_LstPrecio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPrecio.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPrecio.Name = "Dev_LstPrecio"
        Me.Dev_LstPrecio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPrecio.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPrecio.TabIndex = 0
        '
        'GrpPeso
        '
        Me.GrpPeso.Controls.Add(Me.Dev_LstPeso)
        Me.GrpPeso.Location = New System.Drawing.Point(622, 231)
        Me.GrpPeso.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpPeso.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPeso.Name = "GrpPeso"
        Me.GrpPeso.Size = New System.Drawing.Size(120, 28)
        Me.GrpPeso.TabIndex = 31
        Me.GrpPeso.Text = "Peso"
        '
        'Dev_LstPeso
        '
        Me.Dev_LstPeso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPeso.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPeso.Name = "Dev_LstPeso"
        Me.Dev_LstPeso.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPeso.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPeso.TabIndex = 0
        '
        'GrpCambio
        '
        Me.GrpCambio.Controls.Add(Me.Dev_LstCambio)
        Me.GrpCambio.Location = New System.Drawing.Point(622, 207)
        Me.GrpCambio.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpCambio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCambio.Name = "GrpCambio"
        Me.GrpCambio.Size = New System.Drawing.Size(120, 28)
        Me.GrpCambio.TabIndex = 30
        Me.GrpCambio.Text = "Cambio"
        '
        'Dev_LstCambio
        '
        Me.Dev_LstCambio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCambio.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCambio.Name = "Dev_LstCambio"
        Me.Dev_LstCambio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCambio.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCambio.TabIndex = 0
        '
        'GrpNumCil
        '
        Me.GrpNumCil.Controls.Add(Me.Dev_LstNumCil)
        Me.GrpNumCil.Location = New System.Drawing.Point(622, 182)
        Me.GrpNumCil.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpNumCil.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpNumCil.Name = "GrpNumCil"
        Me.GrpNumCil.Size = New System.Drawing.Size(120, 28)
        Me.GrpNumCil.TabIndex = 28
        Me.GrpNumCil.Text = "Nº Cilindros"
        '
        'Dev_LstNumCil
        '
        Me.Dev_LstNumCil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNumCil.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstNumCil.Name = "Dev_LstNumCil"
        Me.Dev_LstNumCil.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNumCil.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstNumCil.TabIndex = 0
        '
        'GrpCV
        '
        Me.GrpCV.Controls.Add(Me.Dev_LstCV)
        Me.GrpCV.Location = New System.Drawing.Point(622, 158)
        Me.GrpCV.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpCV.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpCV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCV.Name = "GrpCV"
        Me.GrpCV.Size = New System.Drawing.Size(120, 28)
        Me.GrpCV.TabIndex = 29
        Me.GrpCV.Text = "CV."
        '
        'Dev_LstCV
        '
        Me.Dev_LstCV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCV.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstCV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCV.Name = "Dev_LstCV"
        Me.Dev_LstCV.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCV.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCV.TabIndex = 0
        '
        'GrpCC
        '
        Me.GrpCC.Controls.Add(Me.Dev_LstCC)
        Me.GrpCC.Location = New System.Drawing.Point(622, 133)
        Me.GrpCC.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpCC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCC.Name = "GrpCC"
        Me.GrpCC.Size = New System.Drawing.Size(120, 28)
        Me.GrpCC.TabIndex = 27
        Me.GrpCC.Text = "CC."
        '
        'Dev_LstCC
        '
        Me.Dev_LstCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCC.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCC.Name = "Dev_LstCC"
        Me.Dev_LstCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCC.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCC.TabIndex = 0
        '
        'GrpFuel
        '
        Me.GrpFuel.Controls.Add(Me.Dev_LstFuel)
        Me.GrpFuel.Location = New System.Drawing.Point(622, 108)
        Me.GrpFuel.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpFuel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpFuel.Name = "GrpFuel"
        Me.GrpFuel.Size = New System.Drawing.Size(120, 28)
        Me.GrpFuel.TabIndex = 26
        Me.GrpFuel.Text = "Fuel / Co2"
        '
        'Dev_LstFuel
        '
        Me.Dev_LstFuel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstFuel.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstFuel.Name = "Dev_LstFuel"
        Me.Dev_LstFuel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstFuel.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstFuel.TabIndex = 0
        '
        'GrpTraccion
        '
        Me.GrpTraccion.Controls.Add(Me.Dev_LstTraccion)
        Me.GrpTraccion.Location = New System.Drawing.Point(622, 84)
        Me.GrpTraccion.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpTraccion.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpTraccion.Name = "GrpTraccion"
        Me.GrpTraccion.Size = New System.Drawing.Size(120, 28)
        Me.GrpTraccion.TabIndex = 25
        Me.GrpTraccion.Text = "Tracción"
        '
        'Dev_LstTraccion
        '
        Me.Dev_LstTraccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstTraccion.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstTraccion.Name = "Dev_LstTraccion"
        Me.Dev_LstTraccion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstTraccion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstTraccion.TabIndex = 0
        '
        'GrpNPtas
        '
        Me.GrpNPtas.Controls.Add(Me.Dev_LstNPtas)
        Me.GrpNPtas.Location = New System.Drawing.Point(622, 59)
        Me.GrpNPtas.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpNPtas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpNPtas.Name = "GrpNPtas"
        Me.GrpNPtas.Size = New System.Drawing.Size(120, 28)
        Me.GrpNPtas.TabIndex = 22
        Me.GrpNPtas.Text = "Nº Puertas"
        '
        'Dev_LstNPtas
        '
        Me.Dev_LstNPtas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNPtas.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstNPtas.Name = "Dev_LstNPtas"
        Me.Dev_LstNPtas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNPtas.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstNPtas.TabIndex = 0
        '
        'GrpBodytype
        '
        Me.GrpBodytype.Controls.Add(Me.Dev_LstBodyType)
        Me.GrpBodytype.Location = New System.Drawing.Point(622, 34)
        Me.GrpBodytype.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpBodytype.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpBodytype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpBodytype.Name = "GrpBodytype"
        Me.GrpBodytype.Size = New System.Drawing.Size(120, 28)
        Me.GrpBodytype.TabIndex = 23
        Me.GrpBodytype.Text = "BodyType"
        '
        'Dev_LstBodyType
        '
        Me.Dev_LstBodyType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstBodyType.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstBodyType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstBodyType.Name = "Dev_LstBodyType"
        Me.Dev_LstBodyType.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstBodyType.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstBodyType.TabIndex = 0
        '
        'GrpModelYear
        '
        Me.GrpModelYear.Controls.Add(Me.Dev_LstModelYear)
        Me.GrpModelYear.Location = New System.Drawing.Point(622, 10)
        Me.GrpModelYear.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpModelYear.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpModelYear.Name = "GrpModelYear"
        Me.GrpModelYear.Size = New System.Drawing.Size(120, 28)
        Me.GrpModelYear.TabIndex = 20
        Me.GrpModelYear.Text = "Serie"
        '
        'Dev_LstModelYear
        '
        Me.Dev_LstModelYear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelYear.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstModelYear.Name = "Dev_LstModelYear"
        Me.Dev_LstModelYear.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelYear.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstModelYear.TabIndex = 0
        '
        'GrpEmisiones
        '
        Me.GrpEmisiones.Controls.Add(Me.Dev_LstEmisiones)
        Me.GrpEmisiones.Location = New System.Drawing.Point(822, 193)
        Me.GrpEmisiones.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpEmisiones.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpEmisiones.Name = "GrpEmisiones"
        Me.GrpEmisiones.Size = New System.Drawing.Size(120, 28)
        Me.GrpEmisiones.TabIndex = 21
        Me.GrpEmisiones.Text = "Emisiones"
        '
        'Dev_LstEmisiones
        '
        Me.Dev_LstEmisiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstEmisiones.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstEmisiones.Name = "Dev_LstEmisiones"
        Me.Dev_LstEmisiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstEmisiones.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstEmisiones.TabIndex = 0
        '
        'GrpSerieAño
        '
        Me.GrpSerieAño.Controls.Add(Me.Dev_LstSerieAño)
        Me.GrpSerieAño.Location = New System.Drawing.Point(822, 129)
        Me.GrpSerieAño.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpSerieAño.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpSerieAño.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSerieAño.Name = "GrpSerieAño"
        Me.GrpSerieAño.Size = New System.Drawing.Size(120, 28)
        Me.GrpSerieAño.TabIndex = 24
        Me.GrpSerieAño.Text = "Año Serie"
        '
        'Dev_LstSerieAño
        '
        Me.Dev_LstSerieAño.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieAño.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstSerieAño.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSerieAño.Name = "Dev_LstSerieAño"
        Me.Dev_LstSerieAño.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieAño.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstSerieAño.TabIndex = 0
        '
        'GrpSerieMes
        '
        Me.GrpSerieMes.Controls.Add(Me.Dev_LstSerieMes)
        Me.GrpSerieMes.Location = New System.Drawing.Point(822, 160)
        Me.GrpSerieMes.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpSerieMes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpSerieMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSerieMes.Name = "GrpSerieMes"
        Me.GrpSerieMes.Size = New System.Drawing.Size(120, 28)
        Me.GrpSerieMes.TabIndex = 35
        Me.GrpSerieMes.Text = "Mes Serie"
        '
        'Dev_LstSerieMes
        '
        Me.Dev_LstSerieMes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieMes.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstSerieMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSerieMes.Name = "Dev_LstSerieMes"
        Me.Dev_LstSerieMes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieMes.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstSerieMes.TabIndex = 0
        '
        'GrpModelo
        '
        Me.GrpModelo.Controls.Add(Me.Dev_LstModelo)
        Me.GrpModelo.Location = New System.Drawing.Point(465, 10)
        Me.GrpModelo.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpModelo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpModelo.Name = "GrpModelo"
        Me.GrpModelo.Size = New System.Drawing.Size(152, 497)
        Me.GrpModelo.TabIndex = 15
        Me.GrpModelo.Text = "Modelo"
        '
        'Dev_LstModelo
        '
        Me.Dev_LstModelo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelo.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstModelo.Name = "Dev_LstModelo"
        Me.Dev_LstModelo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelo.Size = New System.Drawing.Size(148, 463)
        Me.Dev_LstModelo.TabIndex = 0
        '
        'GrpSegCC
        '
        Me.GrpSegCC.Controls.Add(Me.Dev_LstSegCC)
        Me.GrpSegCC.Location = New System.Drawing.Point(3, 229)
        Me.GrpSegCC.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpSegCC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpSegCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSegCC.Name = "GrpSegCC"
        Me.GrpSegCC.Size = New System.Drawing.Size(152, 278)
        Me.GrpSegCC.TabIndex = 5
        Me.GrpSegCC.Text = "Segmento CC."
        '
        'Dev_LstSegCC
        '
        Me.Dev_LstSegCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegCC.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstSegCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSegCC.Name = "Dev_LstSegCC"
        Me.Dev_LstSegCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegCC.Size = New System.Drawing.Size(148, 244)
        Me.Dev_LstSegCC.TabIndex = 0
        '
        'GrpMarca
        '
        Me.GrpMarca.Controls.Add(Me.btnMarcasFavoritas)
        Me.GrpMarca.Controls.Add(Me.Dev_LstMarca)
        Me.GrpMarca.Location = New System.Drawing.Point(311, 10)
        Me.GrpMarca.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpMarca.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMarca.Name = "GrpMarca"
        Me.GrpMarca.Size = New System.Drawing.Size(152, 497)
        Me.GrpMarca.TabIndex = 14
        Me.GrpMarca.Text = "Marca"
        '
        'btnMarcasFavoritas
        '
        Me.btnMarcasFavoritas.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnMarcasFavoritas.Appearance.Options.UseFont = True
        Me.btnMarcasFavoritas.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnMarcasFavoritas.ImageOptions.Image = CType(resources.GetObject("btnMarcasFavoritas.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMarcasFavoritas.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnMarcasFavoritas.Location = New System.Drawing.Point(121, 5)
        Me.btnMarcasFavoritas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMarcasFavoritas.Name = "btnMarcasFavoritas"
        Me.btnMarcasFavoritas.Size = New System.Drawing.Size(26, 22)
        Me.btnMarcasFavoritas.TabIndex = 1
        Me.btnMarcasFavoritas.ToolTip = "Marcas Favoritas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click izquierdo = Selección rápida" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cl" &
    "ick derecho = Elegir marcas favoritas"
        '
        'Dev_LstMarca
        '
        Me.Dev_LstMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMarca.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMarca.Name = "Dev_LstMarca"
        Me.Dev_LstMarca.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMarca.Size = New System.Drawing.Size(148, 463)
        Me.Dev_LstMarca.TabIndex = 0
        '
        'GrpMercado
        '
        Me.GrpMercado.Controls.Add(Me.Dev_LstMercado)
        Me.GrpMercado.Location = New System.Drawing.Point(3, 119)
        Me.GrpMercado.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpMercado.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMercado.Name = "GrpMercado"
        Me.GrpMercado.Size = New System.Drawing.Size(152, 107)
        Me.GrpMercado.TabIndex = 4
        Me.GrpMercado.Text = "Mercado"
        '
        'Dev_LstMercado
        '
        Me.Dev_LstMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMercado.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMercado.Name = "Dev_LstMercado"
        Me.Dev_LstMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMercado.Size = New System.Drawing.Size(148, 73)
        Me.Dev_LstMercado.TabIndex = 0
        '
        'GrpSubSegmento
        '
        Me.GrpSubSegmento.Controls.Add(Me.Dev_LstSubSegmento)
        Me.GrpSubSegmento.Location = New System.Drawing.Point(159, 231)
        Me.GrpSubSegmento.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpSubSegmento.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSubSegmento.Name = "GrpSubSegmento"
        Me.GrpSubSegmento.Size = New System.Drawing.Size(149, 276)
        Me.GrpSubSegmento.TabIndex = 13
        Me.GrpSubSegmento.Text = "Sub Segmento"
        '
        'Dev_LstSubSegmento
        '
        Me.Dev_LstSubSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSubSegmento.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSubSegmento.Name = "Dev_LstSubSegmento"
        Me.Dev_LstSubSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSubSegmento.Size = New System.Drawing.Size(145, 242)
        Me.Dev_LstSubSegmento.TabIndex = 0
        '
        'GrpLicencias
        '
        Me.GrpLicencias.Controls.Add(Me.Dev_LstLicencias)
        Me.GrpLicencias.Location = New System.Drawing.Point(3, 10)
        Me.GrpLicencias.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpLicencias.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpLicencias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpLicencias.Name = "GrpLicencias"
        Me.GrpLicencias.Size = New System.Drawing.Size(152, 107)
        Me.GrpLicencias.TabIndex = 3
        Me.GrpLicencias.Text = "Licencias"
        '
        'Dev_LstLicencias
        '
        Me.Dev_LstLicencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstLicencias.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstLicencias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstLicencias.Name = "Dev_LstLicencias"
        Me.Dev_LstLicencias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstLicencias.Size = New System.Drawing.Size(148, 73)
        Me.Dev_LstLicencias.TabIndex = 0
        '
        'GrpSegmento
        '
        Me.GrpSegmento.Controls.Add(Me.Dev_LstSegmento)
        Me.GrpSegmento.Location = New System.Drawing.Point(159, 10)
        Me.GrpSegmento.LookAndFeel.SkinName = "Seven Classic"
        Me.GrpSegmento.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSegmento.Name = "GrpSegmento"
        Me.GrpSegmento.Size = New System.Drawing.Size(149, 217)
        Me.GrpSegmento.TabIndex = 12
        Me.GrpSegmento.Text = "Segmento"
        '
        'Dev_LstSegmento
        '
        Me.Dev_LstSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegmento.Location = New System.Drawing.Point(2, 32)
        Me.Dev_LstSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSegmento.Name = "Dev_LstSegmento"
        Me.Dev_LstSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegmento.Size = New System.Drawing.Size(145, 183)
        Me.Dev_LstSegmento.TabIndex = 0
        '
        'BtnMapaIndices
        '
        Me.BtnMapaIndices.ButtonProperties.BorderOffset = 2
        Me.BtnMapaIndices.ButtonProperties.ImageSize = New System.Drawing.Size(48, 48)
        Me.BtnMapaIndices.ButtonProperties.ShowFocusRect = False
        Me.BtnMapaIndices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMapaIndices.Enabled = False
        Me.BtnMapaIndices.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMapaIndices.Image = CType(resources.GetObject("BtnMapaIndices.Image"), System.Drawing.Image)
        Me.BtnMapaIndices.Location = New System.Drawing.Point(797, 628)
        Me.BtnMapaIndices.Name = "BtnMapaIndices"
        Me.BtnMapaIndices.Size = New System.Drawing.Size(54, 54)
        Me.BtnMapaIndices.TabIndex = 185
        Me.BtnMapaIndices.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnMapaIndices.UseVisualStyleBackColor = False
        '
        'BtnInf
        '
        Me.BtnInf.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnInf.ButtonProperties.BorderOffset = 2
        Me.BtnInf.ButtonProperties.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnInf.ButtonProperties.ShowFocusRect = False
        Me.BtnInf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnInf.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnInf.FlatAppearance.BorderSize = 0
        Me.BtnInf.Image = CType(resources.GetObject("BtnInf.Image"), System.Drawing.Image)
        Me.BtnInf.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnInf.Location = New System.Drawing.Point(536, 643)
        Me.BtnInf.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnInf.Name = "BtnInf"
        Me.BtnInf.Size = New System.Drawing.Size(39, 39)
        Me.BtnInf.TabIndex = 179
        Me.BtnInf.UseVisualStyleBackColor = False
        '
        'BtnCadena
        '
        Me.BtnCadena.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnCadena.ButtonProperties.BorderOffset = 2
        Me.BtnCadena.ButtonProperties.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnCadena.ButtonProperties.ShowFocusRect = False
        Me.BtnCadena.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCadena.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnCadena.FlatAppearance.BorderSize = 0
        Me.BtnCadena.Image = CType(resources.GetObject("BtnCadena.Image"), System.Drawing.Image)
        Me.BtnCadena.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCadena.Location = New System.Drawing.Point(633, 629)
        Me.BtnCadena.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnCadena.Name = "BtnCadena"
        Me.BtnCadena.Size = New System.Drawing.Size(39, 39)
        Me.BtnCadena.TabIndex = 178
        Me.BtnCadena.UseVisualStyleBackColor = False
        '
        'BtnMapas
        '
        Me.BtnMapas.ButtonProperties.BorderOffset = 2
        Me.BtnMapas.ButtonProperties.ImageSize = New System.Drawing.Size(48, 48)
        Me.BtnMapas.ButtonProperties.ShowFocusRect = False
        Me.BtnMapas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMapas.Enabled = False
        Me.BtnMapas.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMapas.Image = CType(resources.GetObject("BtnMapas.Image"), System.Drawing.Image)
        Me.BtnMapas.Location = New System.Drawing.Point(852, 628)
        Me.BtnMapas.Name = "BtnMapas"
        Me.BtnMapas.Size = New System.Drawing.Size(54, 54)
        Me.BtnMapas.TabIndex = 183
        Me.BtnMapas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnMapas.UseVisualStyleBackColor = False
        '
        'btnEfectividad
        '
        Me.btnEfectividad.ButtonProperties.BorderOffset = 2
        Me.btnEfectividad.ButtonProperties.ImageSize = New System.Drawing.Size(48, 48)
        Me.btnEfectividad.ButtonProperties.ShowFocusRect = False
        Me.btnEfectividad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEfectividad.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEfectividad.Image = CType(resources.GetObject("btnEfectividad.Image"), System.Drawing.Image)
        Me.btnEfectividad.Location = New System.Drawing.Point(742, 628)
        Me.btnEfectividad.Name = "btnEfectividad"
        Me.btnEfectividad.Size = New System.Drawing.Size(54, 54)
        Me.btnEfectividad.TabIndex = 40
        Me.btnEfectividad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEfectividad.UseVisualStyleBackColor = False
        '
        'HbTotalTerritorio
        '
        Me.HbTotalTerritorio.ButtonProperties.BorderOffset = 2
        Me.HbTotalTerritorio.ButtonProperties.ImageSize = New System.Drawing.Size(32, 32)
        Me.HbTotalTerritorio.ButtonProperties.ShowFocusRect = False
        Me.HbTotalTerritorio.ButtonProperties.WrapText = True
        Me.HbTotalTerritorio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HbTotalTerritorio.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HbTotalTerritorio.ImageIndex = 0
        Me.HbTotalTerritorio.ImageList = Me.Image32
        Me.HbTotalTerritorio.Location = New System.Drawing.Point(426, 635)
        Me.HbTotalTerritorio.Name = "HbTotalTerritorio"
        Me.HbTotalTerritorio.Size = New System.Drawing.Size(91, 40)
        Me.HbTotalTerritorio.TabIndex = 177
        Me.HbTotalTerritorio.Text = "Totales Territorio"
        Me.HbTotalTerritorio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HbTotalTerritorio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HbTotalTerritorio.UseVisualStyleBackColor = False
        '
        'BtnInforme1
        '
        Me.BtnInforme1.ButtonProperties.BorderOffset = 2
        Me.BtnInforme1.ButtonProperties.ImageSize = New System.Drawing.Size(64, 64)
        Me.BtnInforme1.ButtonProperties.ShowFocusRect = False
        Me.BtnInforme1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnInforme1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnInforme1.ImageIndex = 10
        Me.BtnInforme1.ImageList = Me.Image48
        Me.BtnInforme1.Location = New System.Drawing.Point(907, 628)
        Me.BtnInforme1.Name = "BtnInforme1"
        Me.BtnInforme1.Size = New System.Drawing.Size(54, 54)
        Me.BtnInforme1.TabIndex = 35
        Me.BtnInforme1.UseVisualStyleBackColor = False
        '
        'HbTotalProducto
        '
        Me.HbTotalProducto.ButtonProperties.BorderOffset = 2
        Me.HbTotalProducto.ButtonProperties.ImageSize = New System.Drawing.Size(32, 32)
        Me.HbTotalProducto.ButtonProperties.ShowFocusRect = False
        Me.HbTotalProducto.ButtonProperties.WrapText = True
        Me.HbTotalProducto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HbTotalProducto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HbTotalProducto.ImageIndex = 0
        Me.HbTotalProducto.ImageList = Me.Image32
        Me.HbTotalProducto.Location = New System.Drawing.Point(329, 635)
        Me.HbTotalProducto.Name = "HbTotalProducto"
        Me.HbTotalProducto.Size = New System.Drawing.Size(91, 40)
        Me.HbTotalProducto.TabIndex = 176
        Me.HbTotalProducto.Text = "Totales  Producto"
        Me.HbTotalProducto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HbTotalProducto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HbTotalProducto.UseVisualStyleBackColor = False
        '
        'BtnLimpiar
        '
        Me.BtnLimpiar.ButtonProperties.BorderOffset = 2
        Me.BtnLimpiar.ButtonProperties.ImageSize = New System.Drawing.Size(48, 48)
        Me.BtnLimpiar.ButtonProperties.ShowFocusRect = False
        Me.BtnLimpiar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLimpiar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLimpiar.ImageIndex = 11
        Me.BtnLimpiar.ImageList = Me.Image48
        Me.BtnLimpiar.Location = New System.Drawing.Point(258, 628)
        Me.BtnLimpiar.Name = "BtnLimpiar"
        Me.BtnLimpiar.Size = New System.Drawing.Size(54, 54)
        Me.BtnLimpiar.TabIndex = 37
        Me.BtnLimpiar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLimpiar.UseVisualStyleBackColor = False
        '
        'btnConsultas
        '
        Me.btnConsultas.ButtonProperties.BorderOffset = 2
        Me.btnConsultas.ButtonProperties.ImageSize = New System.Drawing.Size(48, 48)
        Me.btnConsultas.ButtonProperties.ShowFocusRect = False
        Me.btnConsultas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConsultas.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultas.Image = CType(resources.GetObject("btnConsultas.Image"), System.Drawing.Image)
        Me.btnConsultas.Location = New System.Drawing.Point(578, 629)
        Me.btnConsultas.Name = "btnConsultas"
        Me.btnConsultas.Size = New System.Drawing.Size(52, 52)
        Me.btnConsultas.TabIndex = 39
        Me.btnConsultas.UseVisualStyleBackColor = False
        '
        'BarBtnLimpiar
        '
        Me.BarBtnLimpiar.Caption = "Limpiar todo"
        Me.BarBtnLimpiar.Id = 2
        Me.BarBtnLimpiar.ImageOptions.Image = CType(resources.GetObject("BarBtnLimpiar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnLimpiar.Name = "BarBtnLimpiar"
        ToolTipTitleItem7.Text = "Limpiar todo"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "          Inicializa la pantalla." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "                                       Simmix"
        SuperToolTip5.Items.Add(ToolTipTitleItem7)
        SuperToolTip5.Items.Add(ToolTipItem4)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip5.Items.Add(ToolTipTitleItem8)
        Me.BarBtnLimpiar.SuperTip = SuperToolTip5
        '
        'BarMenuSeleccionTiempo
        '
        Me.BarMenuSeleccionTiempo.Id = 1
        Me.BarMenuSeleccionTiempo.ImageOptions.Image = My.Resources.Resources.calendar_day
        Me.BarMenuSeleccionTiempo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarMesCerrado), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoCerrado), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoMovil), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMesCurso, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoCurso), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHastaHoy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHastaMesCerrado)})
        Me.BarMenuSeleccionTiempo.Name = "BarMenuSeleccionTiempo"
        Me.BarMenuSeleccionTiempo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem9.Appearance.Image = My.Resources.Resources.calendar_day
        ToolTipTitleItem9.Appearance.Options.UseImage = True
        ToolTipTitleItem9.ImageOptions.Image = My.Resources.Resources.calendar_day
        ToolTipTitleItem9.Text = "Selección de tiempo"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "           Selección del tiempo para " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "las consultas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "                                      Simmix"
        SuperToolTip6.Items.Add(ToolTipTitleItem9)
        SuperToolTip6.Items.Add(ToolTipItem5)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip6.Items.Add(ToolTipTitleItem10)
        Me.BarMenuSeleccionTiempo.SuperTip = SuperToolTip6
        '
        'BarBtnInf
        '
        Me.BarBtnInf.Caption = "Inf"
        Me.BarBtnInf.Id = 13
        Me.BarBtnInf.ImageOptions.Image = CType(resources.GetObject("BarBtnInf.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnInf.Name = "BarBtnInf"
        ToolTipTitleItem11.Appearance.Image = My.Resources.Resources.InfoBox_24x24
        ToolTipTitleItem11.Appearance.Options.UseImage = True
        ToolTipTitleItem11.ImageOptions.Image = My.Resources.Resources.InfoBox_24x24
        ToolTipTitleItem11.Text = "Última consulta"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "          Datos de la última consulta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "realizada" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "                                       Simmix"
        SuperToolTip7.Items.Add(ToolTipTitleItem11)
        SuperToolTip7.Items.Add(ToolTipItem6)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip7.Items.Add(ToolTipTitleItem12)
        Me.BarBtnInf.SuperTip = SuperToolTip7
        '
        'BarBtnTramos
        '
        Me.BarBtnTramos.Caption = "Tramos"
        Me.BarBtnTramos.Id = 40
        Me.BarBtnTramos.ImageOptions.ImageIndex = 2
        Me.BarBtnTramos.Name = "BarBtnTramos"
        ToolTipTitleItem13.Appearance.Image = My.Resources.Resources.Actions_office_chart_pie_icon
        ToolTipTitleItem13.Appearance.Options.UseImage = True
        ToolTipTitleItem13.ImageOptions.Image = My.Resources.Resources.Actions_office_chart_pie_icon
        ToolTipTitleItem13.Text = "Tramos, grupos y Marcas favoritas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "           Edición de tramos, agrupaciones y " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de marcas favoritas por usuario" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "                                                     Simmix"
        SuperToolTip8.Items.Add(ToolTipTitleItem13)
        SuperToolTip8.Items.Add(ToolTipItem7)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip8.Items.Add(ToolTipTitleItem14)
        Me.BarBtnTramos.SuperTip = SuperToolTip8
        '
        'BarTotalTerritorio
        '
        Me.BarTotalTerritorio.Id = 12
        Me.BarTotalTerritorio.ImageOptions.Image = My.Resources.Resources.Total_Terr
        Me.BarTotalTerritorio.Name = "BarTotalTerritorio"
        Me.BarTotalTerritorio.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem15.Appearance.Image = My.Resources.Resources.Total_Terr
        ToolTipTitleItem15.Appearance.Options.UseImage = True
        ToolTipTitleItem15.ImageOptions.Image = My.Resources.Resources.Total_Terr
        ToolTipTitleItem15.Text = "Totales Territorio"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "          Mostrar los totales de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "territorio en la consulta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "                                    Simmix"
        SuperToolTip9.Items.Add(ToolTipTitleItem15)
        SuperToolTip9.Items.Add(ToolTipItem8)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip9.Items.Add(ToolTipTitleItem16)
        Me.BarTotalTerritorio.SuperTip = SuperToolTip9
        '
        'BarTotalProducto
        '
        Me.BarTotalProducto.Id = 11
        Me.BarTotalProducto.ImageOptions.Image = My.Resources.Resources.Total_Prod
        Me.BarTotalProducto.Name = "BarTotalProducto"
        Me.BarTotalProducto.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem17.Appearance.Image = My.Resources.Resources.Total_Prod
        ToolTipTitleItem17.Appearance.Options.UseImage = True
        ToolTipTitleItem17.ImageOptions.Image = My.Resources.Resources.Total_Prod
        ToolTipTitleItem17.Text = "Totales Producto"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "          Mostrar los totales " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "del producto en la consulta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "                                  Simmix"
        SuperToolTip10.Items.Add(ToolTipTitleItem17)
        SuperToolTip10.Items.Add(ToolTipItem9)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip10.Items.Add(ToolTipTitleItem18)
        Me.BarTotalProducto.SuperTip = SuperToolTip10
        '
        'IC
        '
        Me.IC.Location = New System.Drawing.Point(0, 0)
        Me.IC.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.IC.Name = "IC"
        Me.IC.Size = New System.Drawing.Size(824, 337)
        Me.IC.TabIndex = 0
        '
        'frmInvasiones
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1135, 815)
        Me.Controls.Add(Me.pnlSeleccion)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmInvasiones.IconOptions.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(986, 700)
        Me.Name = "frmInvasiones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invasiones {SIMMIX}"
        CType(Me.RepositoryItemMarqueeProgressBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbCargando, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopVentas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeleccion.ResumeLayout(False)
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpHasta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpHasta.ResumeLayout(False)
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpDesde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpDesde.ResumeLayout(False)
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabControl.ResumeLayout(False)
        Me.Dev_TabTerritorio.ResumeLayout(False)
        Me.Dev_TabTerritorio.PerformLayout()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConcesiones.ResumeLayout(False)
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPtosVenta.ResumeLayout(False)
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_txtFiltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCP.ResumeLayout(False)
        CType(Me.Dev_LstCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMunicipio.ResumeLayout(False)
        CType(Me.Dev_LstMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpProvincia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProvincia.ResumeLayout(False)
        CType(Me.Dev_LstProvincia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpZonas.ResumeLayout(False)
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRegiones.ResumeLayout(False)
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabProducto.ResumeLayout(False)
        CType(Me.GrpVersion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpVersion.ResumeLayout(False)
        CType(Me.Dev_LstVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPromocion.ResumeLayout(False)
        CType(Me.Dev_LstPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPrecio.ResumeLayout(False)
        CType(Me.Dev_LstPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPeso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPeso.ResumeLayout(False)
        CType(Me.Dev_LstPeso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCambio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCambio.ResumeLayout(False)
        CType(Me.Dev_LstCambio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpNumCil.ResumeLayout(False)
        CType(Me.Dev_LstNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCV.ResumeLayout(False)
        CType(Me.Dev_LstCV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCC.ResumeLayout(False)
        CType(Me.Dev_LstCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpFuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFuel.ResumeLayout(False)
        CType(Me.Dev_LstFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTraccion.ResumeLayout(False)
        CType(Me.Dev_LstTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpNPtas.ResumeLayout(False)
        CType(Me.Dev_LstNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpBodytype, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBodytype.ResumeLayout(False)
        CType(Me.Dev_LstBodyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpModelYear.ResumeLayout(False)
        CType(Me.Dev_LstModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpEmisiones.ResumeLayout(False)
        CType(Me.Dev_LstEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSerieAño, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSerieAño.ResumeLayout(False)
        CType(Me.Dev_LstSerieAño, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSerieMes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSerieMes.ResumeLayout(False)
        CType(Me.Dev_LstSerieMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpModelo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpModelo.ResumeLayout(False)
        CType(Me.Dev_LstModelo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSegCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSegCC.ResumeLayout(False)
        CType(Me.Dev_LstSegCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMarca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMarca.ResumeLayout(False)
        CType(Me.Dev_LstMarca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMercado.ResumeLayout(False)
        CType(Me.Dev_LstMercado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSubSegmento.ResumeLayout(False)
        CType(Me.Dev_LstSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpLicencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpLicencias.ResumeLayout(False)
        CType(Me.Dev_LstLicencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSegmento.ResumeLayout(False)
        CType(Me.Dev_LstSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
