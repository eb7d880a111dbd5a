Partial Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        'Required by the Windows Form Designer
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeleccion_new))
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem15 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem16 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem17 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem18 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem19 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem20 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem21 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem22 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem23 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.RepositoryItemMarqueeProgressBar4 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Image32 = New System.Windows.Forms.ImageList(Me.components)
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.BgW = New System.ComponentModel.BackgroundWorker
        Me.ImageCons = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.BarMenuSeleccionTiempo = New DevExpress.XtraBars.BarSubItem
        Me.BarMesCerrado = New DevExpress.XtraBars.BarCheckItem
        Me.BarAñoCerrado = New DevExpress.XtraBars.BarCheckItem
        Me.BarAñoMovil = New DevExpress.XtraBars.BarCheckItem
        Me.BarMesCurso = New DevExpress.XtraBars.BarCheckItem
        Me.BarAñoCurso = New DevExpress.XtraBars.BarCheckItem
        Me.BarHastaHoy = New DevExpress.XtraBars.BarCheckItem
        Me.BarHastaMesCerrado = New DevExpress.XtraBars.BarCheckItem
        Me.BarBtnLimpiar = New DevExpress.XtraBars.BarButtonItem
        Me.BarBtnLiberar = New DevExpress.XtraBars.BarButtonItem
        Me.BarTotalProducto = New DevExpress.XtraBars.BarCheckItem
        Me.BarTotalTerritorio = New DevExpress.XtraBars.BarCheckItem
        Me.BarBtnTramos = New DevExpress.XtraBars.BarButtonItem
        Me.BarBtnInf = New DevExpress.XtraBars.BarButtonItem
        Me.BarMenuConsultas = New DevExpress.XtraBars.BarSubItem
        Me.BarBtnCadena = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.BarBtnMapaIndices = New DevExpress.XtraBars.BarButtonItem
        Me.BarBtnVentas = New DevExpress.XtraBars.BarButtonItem
        Me.PopVentas = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.btnPob = New DevExpress.XtraBars.BarButtonItem
        Me.BarMenuEfectividad = New DevExpress.XtraBars.BarSubItem
        Me.BarBtnIncDiarioNorm = New DevExpress.XtraBars.BarButtonItem
        Me.PopMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.chkPrevisiones = New DevExpress.XtraBars.BarCheckItem
        Me.barBtnGenerarDev = New DevExpress.XtraBars.BarButtonItem
        Me.btnInformeRedModificada = New DevExpress.XtraBars.BarButtonItem
        Me.PopInformeRedModificada = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.BarDataUntil = New DevExpress.XtraBars.BarStaticItem
        Me.BarRed = New DevExpress.XtraBars.BarStaticItem
        Me.BarSeg = New DevExpress.XtraBars.BarStaticItem
        Me.BarUser = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemMarqueeProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
        Me.RepositoryItemMarqueeProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
        Me.RepositoryItemMarqueeProgressBar3 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
        Me.PbCargando = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.pnlSeleccion = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.NuiPanel1 = New Nevron.UI.WinForm.Controls.NUIPanel
        Me.IC = New SIMMIX.InicioCubo
        Me.Logo = New System.Windows.Forms.PictureBox
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.Dev_LstAñoHasta = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_LstMesHasta = New DevExpress.XtraEditors.ListBoxControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.Dev_LstAñoDesde = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_LstMesDesde = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpImpExpConsultas = New DevExpress.XtraEditors.GroupControl
        Me.btnCerrar = New DevExpress.XtraEditors.LabelControl
        Me.btnImportar = New DevExpress.XtraEditors.SimpleButton
        Me.txtRuta = New DevExpress.XtraEditors.TextEdit
        Me.lblRutaFichero = New DevExpress.XtraEditors.LabelControl
        Me.btnExportar = New DevExpress.XtraEditors.SimpleButton
        Me.btnBuscar = New DevExpress.XtraEditors.SimpleButton
        Me.Dev_TabControl = New DevExpress.XtraTab.XtraTabControl
        Me.Dev_TabProducto = New DevExpress.XtraTab.XtraTabPage
        Me.GrpPMA = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstPMA = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpBatalla = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstBatalla = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpAcabados = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstAcabados = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpVersion = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstVersion = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpPromocion = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstPromocion = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpPrecio = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstPrecio = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpPeso = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstPeso = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpCambio = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstCambio = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpNumCil = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstNumCil = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpCV = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstCV = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpCC = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstCC = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpFuel = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstFuel = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpTraccion = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstTraccion = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpNPtas = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstNPtas = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpBodytype = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstBodyType = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpModelYear = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstModelYear = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpEmisiones = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstEmisiones = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSerieAño = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSerieAño = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSerieMes = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSerieMes = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpModelo = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstModelo = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSegCC = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSegCC = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpMarca = New DevExpress.XtraEditors.GroupControl
        Me.btnMarcasFavoritas = New DevExpress.XtraEditors.SimpleButton
        Me.Dev_LstMarca = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpMercado = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstMercado = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSubSegmento = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSubSegmento = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpLicencias = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstLicencias = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSegmento = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSegmento = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_TabTerritorio = New DevExpress.XtraTab.XtraTabPage
        Me.GrpAM = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstAM = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpConcesiones = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstConcesiones = New DevExpress.XtraEditors.ListBoxControl
        Me.grpPtosVenta = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstPtosVenta = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_txtFiltro = New DevExpress.XtraEditors.TextEdit
        Me.Dev_lblFiltro = New DevExpress.XtraEditors.LabelControl
        Me.GrpCP = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstCP = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpMunicipio = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstMunicipio = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpProvincia = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstProvincia = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpZonas = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstZonas = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpRegiones = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstRegiones = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_TabCanales = New DevExpress.XtraTab.XtraTabPage
        Me.GrpServicio = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstServicio = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpActividad = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstActividad = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpTipoMatricula = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstTipoMatricula = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpSubCanales = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstSubCanales = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpCanales = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstCanales = New DevExpress.XtraEditors.ListBoxControl
        Me.GrpRenting = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstRenting = New DevExpress.XtraEditors.ListBoxControl
        Me.Dev_TabEficiencia = New DevExpress.XtraTab.XtraTabPage
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GrpEficiencia = New DevExpress.XtraEditors.GroupControl
        Me.Dev_LstEficiencia = New DevExpress.XtraEditors.ListBoxControl
        Me.BtnMapaIndices = New Nevron.UI.WinForm.Controls.NButton
        Me.BtnInf = New Nevron.UI.WinForm.Controls.NButton
        Me.BtnCadena = New Nevron.UI.WinForm.Controls.NButton
        Me.BtnMapas = New Nevron.UI.WinForm.Controls.NButton
        Me.btnEfectividad = New Nevron.UI.WinForm.Controls.NButton
        Me.HbTotalTerritorio = New Nevron.UI.WinForm.Controls.NButton
        Me.BtnInforme1 = New Nevron.UI.WinForm.Controls.NButton
        Me.HbTotalProducto = New Nevron.UI.WinForm.Controls.NButton
        Me.BtnLimpiar = New Nevron.UI.WinForm.Controls.NButton
        Me.btnConsultas = New Nevron.UI.WinForm.Controls.NButton
        CType(Me.RepositoryItemMarqueeProgressBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopInformeRedModificada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbCargando, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeleccion.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.NuiPanel1.SuspendLayout()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpImpExpConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpImpExpConsultas.SuspendLayout()
        CType(Me.txtRuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabControl.SuspendLayout()
        Me.Dev_TabProducto.SuspendLayout()
        CType(Me.GrpPMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPMA.SuspendLayout()
        CType(Me.Dev_LstPMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpBatalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBatalla.SuspendLayout()
        CType(Me.Dev_LstBatalla, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAcabados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAcabados.SuspendLayout()
        CType(Me.Dev_LstAcabados, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Dev_TabTerritorio.SuspendLayout()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAM.SuspendLayout()
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Dev_TabCanales.SuspendLayout()
        CType(Me.GrpServicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpServicio.SuspendLayout()
        CType(Me.Dev_LstServicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpActividad.SuspendLayout()
        CType(Me.Dev_LstActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpTipoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTipoMatricula.SuspendLayout()
        CType(Me.Dev_LstTipoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSubCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSubCanales.SuspendLayout()
        CType(Me.Dev_LstSubCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCanales.SuspendLayout()
        CType(Me.Dev_LstCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpRenting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRenting.SuspendLayout()
        CType(Me.Dev_LstRenting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabEficiencia.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpEficiencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpEficiencia.SuspendLayout()
        CType(Me.Dev_LstEficiencia, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCons
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarMenuSeleccionTiempo, Me.BarBtnLimpiar, Me.BarBtnMapaIndices, Me.BarMesCerrado, Me.BarAñoCerrado, Me.BarAñoMovil, Me.BarMesCurso, Me.BarAñoCurso, Me.BarTotalProducto, Me.BarTotalTerritorio, Me.BarBtnInf, Me.BarBtnCadena, Me.BarMenuConsultas, Me.BarMenuEfectividad, Me.BarRed, Me.BarSeg, Me.BarDataUntil, Me.BarUser, Me.BarEditItem1, Me.BarBtnIncDiarioNorm, Me.BarBtnTramos, Me.BarBtnLiberar, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarBtnVentas, Me.barBtnGenerarDev, Me.chkPrevisiones, Me.btnPob, Me.BarHastaHoy, Me.BarHastaMesCerrado, Me.btnInformeRedModificada})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 52
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMarqueeProgressBar1, Me.RepositoryItemMarqueeProgressBar2, Me.RepositoryItemMarqueeProgressBar3, Me.PbCargando})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuSeleccionTiempo), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnLimpiar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnLiberar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarTotalProducto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarTotalTerritorio), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnTramos, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuConsultas), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnCadena), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnMapaIndices), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnVentas, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPob, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuEfectividad), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnIncDiarioNorm), New DevExpress.XtraBars.LinkPersistInfo(Me.chkPrevisiones), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnGenerarDev), New DevExpress.XtraBars.LinkPersistInfo(Me.btnInformeRedModificada)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BarMenuSeleccionTiempo
        '
        Me.BarMenuSeleccionTiempo.Id = 1
        Me.BarMenuSeleccionTiempo.ImageOptions.Image = My.Resources.Resources.today_32x32
        Me.BarMenuSeleccionTiempo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarMesCerrado), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoCerrado), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoMovil), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMesCurso, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarAñoCurso), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHastaHoy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHastaMesCerrado)})
        Me.BarMenuSeleccionTiempo.Name = "BarMenuSeleccionTiempo"
        Me.BarMenuSeleccionTiempo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem5.Text = "Selección de tiempo"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Selección del tiempo para las " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "consultas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem29.LeftIndent = 6
        ToolTipTitleItem29.Text = "                                      Simmix®"
        SuperToolTip18.Items.Add(ToolTipTitleItem5)
        SuperToolTip18.Items.Add(ToolTipItem5)
        SuperToolTip18.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip18.Items.Add(ToolTipTitleItem29)
        Me.BarMenuSeleccionTiempo.SuperTip = SuperToolTip18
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
        'BarBtnLimpiar
        '
        Me.BarBtnLimpiar.Caption = "Limpiar todo"
        Me.BarBtnLimpiar.Id = 2
        Me.BarBtnLimpiar.ImageOptions.Image = My.Resources.Resources.convert_32x32
        Me.BarBtnLimpiar.Name = "BarBtnLimpiar"
        ToolTipTitleItem1.Text = "Limpiar todo"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Reinicia el módulo limpiando toda " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la pantalla."
        ToolTipTitleItem30.LeftIndent = 6
        ToolTipTitleItem30.Text = "                                       Simmix®"
        SuperToolTip11.Items.Add(ToolTipTitleItem1)
        SuperToolTip11.Items.Add(ToolTipItem1)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip11.Items.Add(ToolTipTitleItem30)
        Me.BarBtnLimpiar.SuperTip = SuperToolTip11
        '
        'BarBtnLiberar
        '
        Me.BarBtnLiberar.Caption = "Limpiar cubo"
        Me.BarBtnLiberar.Id = 41
        Me.BarBtnLiberar.ImageOptions.Image = My.Resources.Resources.changeview_32x32
        Me.BarBtnLiberar.Name = "BarBtnLiberar"
        ToolTipTitleItem2.Text = "Limpiar cubo"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Reinicia las dimensiones y medidas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "únicamente del cubo (Parte Inferior)"
        ToolTipTitleItem31.LeftIndent = 6
        ToolTipTitleItem31.Text = "                                   SIMMIX®"
        SuperToolTip12.Items.Add(ToolTipTitleItem2)
        SuperToolTip12.Items.Add(ToolTipItem2)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip12.Items.Add(ToolTipTitleItem31)
        Me.BarBtnLiberar.SuperTip = SuperToolTip12
        '
        'BarTotalProducto
        '
        Me.BarTotalProducto.Id = 11
        Me.BarTotalProducto.ImageOptions.Image = My.Resources.Resources.tpicon
        Me.BarTotalProducto.Name = "BarTotalProducto"
        Me.BarTotalProducto.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem3.Appearance.Image = My.Resources.Resources.tpicon
        ToolTipTitleItem3.Appearance.Options.UseImage = True
        ToolTipTitleItem3.ImageOptions.Image = My.Resources.Resources.tpicon
        ToolTipTitleItem3.Text = "Totales Producto"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Muestra el producto seleccionado " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "junto al resto de productos agrupados " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en uno en la consulta."
        ToolTipTitleItem32.LeftIndent = 6
        ToolTipTitleItem32.Text = "                                           SIMMIX®"
        SuperToolTip13.Items.Add(ToolTipTitleItem3)
        SuperToolTip13.Items.Add(ToolTipItem3)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip13.Items.Add(ToolTipTitleItem32)
        Me.BarTotalProducto.SuperTip = SuperToolTip13
        '
        'BarTotalTerritorio
        '
        Me.BarTotalTerritorio.Id = 12
        Me.BarTotalTerritorio.ImageOptions.Image = My.Resources.Resources.ttcheckicon2
        Me.BarTotalTerritorio.Name = "BarTotalTerritorio"
        Me.BarTotalTerritorio.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem4.Appearance.Image = My.Resources.Resources.ttcheckicon2
        ToolTipTitleItem4.Appearance.Options.UseImage = True
        ToolTipTitleItem4.ImageOptions.Image = My.Resources.Resources.ttcheckicon2
        ToolTipTitleItem4.Text = "Totales Territorio"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Muestra el territorio seleccionado " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "junto al resto de territorios agrupados " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en uno en la consulta." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem33.LeftIndent = 6
        ToolTipTitleItem33.Text = "                                    SIMMIX®"
        SuperToolTip14.Items.Add(ToolTipTitleItem4)
        SuperToolTip14.Items.Add(ToolTipItem4)
        SuperToolTip14.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip14.Items.Add(ToolTipTitleItem33)
        Me.BarTotalTerritorio.SuperTip = SuperToolTip14
        '
        'BarBtnTramos
        '
        Me.BarBtnTramos.Caption = "Tramos"
        Me.BarBtnTramos.Id = 40
        Me.BarBtnTramos.ImageOptions.Image = CType(resources.GetObject("BarBtnTramos.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnTramos.ImageOptions.ImageIndex = 2
        Me.BarBtnTramos.Name = "BarBtnTramos"
        ToolTipTitleItem34.Text = "Tramos, grupos y marcas favoritas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Edición de tramos, agrupaciones y marcas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "favoritas por usuario." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem47.LeftIndent = 6
        ToolTipTitleItem47.Text = "                                                         SIMMIX®"
        SuperToolTip15.Items.Add(ToolTipTitleItem34)
        SuperToolTip15.Items.Add(ToolTipItem33)
        SuperToolTip15.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip15.Items.Add(ToolTipTitleItem47)
        Me.BarBtnTramos.SuperTip = SuperToolTip15
        '
        'BarBtnInf
        '
        Me.BarBtnInf.Caption = "Inf"
        Me.BarBtnInf.Id = 13
        Me.BarBtnInf.ImageOptions.Image = CType(resources.GetObject("BarBtnInf.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnInf.Name = "BarBtnInf"
        ToolTipTitleItem9.Text = "Última consulta"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Información de la última consulta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "realizada." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem48.LeftIndent = 6
        ToolTipTitleItem48.Text = "                                    SIMMIX®"
        SuperToolTip1.Items.Add(ToolTipTitleItem9)
        SuperToolTip1.Items.Add(ToolTipItem10)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip1.Items.Add(ToolTipTitleItem48)
        Me.BarBtnInf.SuperTip = SuperToolTip1
        '
        'BarMenuConsultas
        '
        Me.BarMenuConsultas.Id = 18
        Me.BarMenuConsultas.ImageOptions.Image = CType(resources.GetObject("BarMenuConsultas.ImageOptions.Image"), System.Drawing.Image)
        Me.BarMenuConsultas.Name = "BarMenuConsultas"
        Me.BarMenuConsultas.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem10.Text = "Consultas guardadas"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Selección de las consultas previamente " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "guardadas para generar el informe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "automáticamente." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem49.LeftIndent = 6
        ToolTipTitleItem49.Text = "                                          SIMMIX®"
        SuperToolTip2.Items.Add(ToolTipTitleItem10)
        SuperToolTip2.Items.Add(ToolTipItem11)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip2.Items.Add(ToolTipTitleItem49)
        Me.BarMenuConsultas.SuperTip = SuperToolTip2
        '
        'BarBtnCadena
        '
        Me.BarBtnCadena.Caption = "Cadena"
        Me.BarBtnCadena.Id = 15
        Me.BarBtnCadena.ImageOptions.Image = CType(resources.GetObject("BarBtnCadena.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnCadena.Name = "BarBtnCadena"
        ToolTipTitleItem11.Text = "Exportación en cadena"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Exporta en cadena todos los informes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de la carpeta seleccionada." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem50.LeftIndent = 6
        ToolTipTitleItem50.Text = "                                    SIMMIX®"
        SuperToolTip3.Items.Add(ToolTipTitleItem11)
        SuperToolTip3.Items.Add(ToolTipItem12)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem14)
        SuperToolTip3.Items.Add(ToolTipTitleItem50)
        Me.BarBtnCadena.SuperTip = SuperToolTip3
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Selección de red"
        Me.BarButtonItem1.Id = 42
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        ToolTipTitleItem12.Text = "Redes"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Selección de la red a utilizar."
        ToolTipTitleItem51.LeftIndent = 6
        ToolTipTitleItem51.Text = "                                    SIMMIX®"
        SuperToolTip4.Items.Add(ToolTipTitleItem12)
        SuperToolTip4.Items.Add(ToolTipItem13)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem15)
        SuperToolTip4.Items.Add(ToolTipTitleItem51)
        Me.BarButtonItem1.SuperTip = SuperToolTip4
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Selección de segmentación"
        Me.BarButtonItem2.Id = 43
        Me.BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem2.Name = "BarButtonItem2"
        ToolTipTitleItem13.Text = "Segmentación"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Selección de la segmentación a " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "utilizar."
        ToolTipTitleItem52.LeftIndent = 6
        ToolTipTitleItem52.Text = "                                    SIMMIX®"
        SuperToolTip5.Items.Add(ToolTipTitleItem13)
        SuperToolTip5.Items.Add(ToolTipItem14)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem16)
        SuperToolTip5.Items.Add(ToolTipTitleItem52)
        Me.BarButtonItem2.SuperTip = SuperToolTip5
        '
        'BarBtnMapaIndices
        '
        Me.BarBtnMapaIndices.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnMapaIndices.Caption = "Mapa Indices"
        Me.BarBtnMapaIndices.Id = 3
        Me.BarBtnMapaIndices.ImageOptions.Image = CType(resources.GetObject("BarBtnMapaIndices.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnMapaIndices.Name = "BarBtnMapaIndices"
        ToolTipTitleItem14.Text = "Mapa Indices"
        ToolTipItem15.LeftIndent = 6
        ToolTipTitleItem53.LeftIndent = 6
        ToolTipTitleItem53.Text = "                                    SIMMIX®"
        SuperToolTip6.Items.Add(ToolTipTitleItem14)
        SuperToolTip6.Items.Add(ToolTipItem15)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem17)
        SuperToolTip6.Items.Add(ToolTipTitleItem53)
        Me.BarBtnMapaIndices.SuperTip = SuperToolTip6
        '
        'BarBtnVentas
        '
        Me.BarBtnVentas.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnVentas.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarBtnVentas.Caption = "Ventas"
        Me.BarBtnVentas.DropDownControl = Me.PopVentas
        Me.BarBtnVentas.Id = 41
        Me.BarBtnVentas.ImageOptions.Image = CType(resources.GetObject("BarBtnVentas.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnVentas.Name = "BarBtnVentas"
        ToolTipTitleItem15.Text = "Informes de ventas"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Contiene el listado de informes " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de ventas."
        ToolTipTitleItem54.LeftIndent = 6
        ToolTipTitleItem54.Text = "                                 SIMMIX®"
        SuperToolTip7.Items.Add(ToolTipTitleItem15)
        SuperToolTip7.Items.Add(ToolTipItem16)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem18)
        SuperToolTip7.Items.Add(ToolTipTitleItem54)
        Me.BarBtnVentas.SuperTip = SuperToolTip7
        '
        'PopVentas
        '
        Me.PopVentas.Manager = Me.BarManager1
        Me.PopVentas.Name = "PopVentas"
        '
        'btnPob
        '
        Me.btnPob.Caption = "btnPob"
        Me.btnPob.Enabled = False
        Me.btnPob.Id = 48
        Me.btnPob.ImageOptions.Image = CType(resources.GetObject("btnPob.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPob.Name = "btnPob"
        ToolTipTitleItem16.Text = "Población"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "          Informes de población, matriculaciones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "y tasas de compra."
        ToolTipTitleItem55.LeftIndent = 6
        ToolTipTitleItem55.Text = "                                        Simmix"
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        SuperToolTip8.Items.Add(ToolTipItem17)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem19)
        SuperToolTip8.Items.Add(ToolTipTitleItem55)
        Me.btnPob.SuperTip = SuperToolTip8
        '
        'BarMenuEfectividad
        '
        Me.BarMenuEfectividad.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarMenuEfectividad.Id = 22
        Me.BarMenuEfectividad.ImageOptions.Image = CType(resources.GetObject("BarMenuEfectividad.ImageOptions.Image"), System.Drawing.Image)
        Me.BarMenuEfectividad.Name = "BarMenuEfectividad"
        Me.BarMenuEfectividad.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem17.Text = "Efectividad de la red"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Cálculo de la efectividad de la red " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comercial." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem56.LeftIndent = 6
        ToolTipTitleItem56.Text = "                                        Simmix®"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem18)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem20)
        SuperToolTip9.Items.Add(ToolTipTitleItem56)
        Me.BarMenuEfectividad.SuperTip = SuperToolTip9
        '
        'BarBtnIncDiarioNorm
        '
        Me.BarBtnIncDiarioNorm.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnIncDiarioNorm.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarBtnIncDiarioNorm.Caption = "Incremento"
        Me.BarBtnIncDiarioNorm.DropDownControl = Me.PopMenu
        Me.BarBtnIncDiarioNorm.Id = 36
        Me.BarBtnIncDiarioNorm.ImageOptions.Image = CType(resources.GetObject("BarBtnIncDiarioNorm.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnIncDiarioNorm.Name = "BarBtnIncDiarioNorm"
        ToolTipTitleItem18.Text = "Incremento diario normalizado"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Cálculo de incremento diario del mes actual" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "normalizado por los días laborables y de la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "proyección de cierre de mes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem57.LeftIndent = 6
        ToolTipTitleItem57.Text = "                                                    SIMMIX ®"
        SuperToolTip10.Items.Add(ToolTipTitleItem18)
        SuperToolTip10.Items.Add(ToolTipItem19)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem21)
        SuperToolTip10.Items.Add(ToolTipTitleItem57)
        Me.BarBtnIncDiarioNorm.SuperTip = SuperToolTip10
        '
        'PopMenu
        '
        Me.PopMenu.Manager = Me.BarManager1
        Me.PopMenu.Name = "PopMenu"
        '
        'chkPrevisiones
        '
        Me.chkPrevisiones.Caption = "Prev"
        Me.chkPrevisiones.Id = 46
        Me.chkPrevisiones.ImageOptions.Image = My.Resources.Resources.pricon
        Me.chkPrevisiones.Name = "chkPrevisiones"
        ToolTipTitleItem35.Text = "Activar Previsión"
        ToolTipItem34.LeftIndent = 6
        ToolTipTitleItem58.LeftIndent = 6
        ToolTipTitleItem58.Text = "                                    SIMMIX®"
        SuperToolTip16.Items.Add(ToolTipTitleItem35)
        SuperToolTip16.Items.Add(ToolTipItem34)
        SuperToolTip16.Items.Add(ToolTipSeparatorItem22)
        SuperToolTip16.Items.Add(ToolTipTitleItem58)
        Me.chkPrevisiones.SuperTip = SuperToolTip16
        '
        'barBtnGenerarDev
        '
        Me.barBtnGenerarDev.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.barBtnGenerarDev.Caption = "Generar"
        Me.barBtnGenerarDev.Id = 45
        Me.barBtnGenerarDev.ImageOptions.Image = My.Resources.Resources.createicon4
        Me.barBtnGenerarDev.Name = "barBtnGenerarDev"
        ToolTipTitleItem36.Appearance.Image = My.Resources.Resources.createicon4
        ToolTipTitleItem36.Appearance.Options.UseImage = True
        ToolTipTitleItem36.ImageOptions.Image = My.Resources.Resources.createicon4
        ToolTipTitleItem36.Text = "Generar Informe"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Genera el informe con los filtros " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "y medidas seleccionadas en una " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nueva ventana pestaña en la " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "'Pantalla de informes'." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem59.LeftIndent = 6
        ToolTipTitleItem59.Text = "                                      SIMMIX ®"
        SuperToolTip17.Items.Add(ToolTipTitleItem36)
        SuperToolTip17.Items.Add(ToolTipItem35)
        SuperToolTip17.Items.Add(ToolTipSeparatorItem23)
        SuperToolTip17.Items.Add(ToolTipTitleItem59)
        Me.barBtnGenerarDev.SuperTip = SuperToolTip17
        '
        'btnInformeRedModificada
        '
        Me.btnInformeRedModificada.ActAsDropDown = True
        Me.btnInformeRedModificada.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnInformeRedModificada.DropDownControl = Me.PopInformeRedModificada
        Me.btnInformeRedModificada.Id = 51
        Me.btnInformeRedModificada.ImageOptions.SvgImage = CType(resources.GetObject("btnInformeRedModificada.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btnInformeRedModificada.Name = "btnInformeRedModificada"
        '
        'PopInformeRedModificada
        '
        Me.PopInformeRedModificada.Manager = Me.BarManager1
        Me.PopInformeRedModificada.Name = "PopInformeRedModificada"
        '
        'Bar1
        '
        Me.Bar1.BarName = "FooterBar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarDataUntil), New DevExpress.XtraBars.LinkPersistInfo(Me.BarRed), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSeg), New DevExpress.XtraBars.LinkPersistInfo(Me.BarUser, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.AllowRename = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "FooterBar"
        '
        'BarDataUntil
        '
        Me.BarDataUntil.Caption = "Datos hasta:"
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
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1276, 105)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 866)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1276, 26)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 105)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 761)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1276, 105)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 761)
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "Fetching Data..."
        Me.BarEditItem1.Edit = Me.RepositoryItemMarqueeProgressBar4
        Me.BarEditItem1.Id = 32
        Me.BarEditItem1.Name = "BarEditItem1"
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
        'PopupMenu1
        '
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'pnlSeleccion
        '
        Me.pnlSeleccion.Controls.Add(Me.PanelControl1)
        Me.pnlSeleccion.Controls.Add(Me.Logo)
        Me.pnlSeleccion.Controls.Add(Me.LabelControl2)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstAñoHasta)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstMesHasta)
        Me.pnlSeleccion.Controls.Add(Me.LabelControl1)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstAñoDesde)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstMesDesde)
        Me.pnlSeleccion.Controls.Add(Me.GrpImpExpConsultas)
        Me.pnlSeleccion.Controls.Add(Me.Dev_TabControl)
        Me.pnlSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeleccion.Location = New System.Drawing.Point(0, 105)
        Me.pnlSeleccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlSeleccion.Name = "pnlSeleccion"
        Me.pnlSeleccion.Size = New System.Drawing.Size(1276, 761)
        Me.pnlSeleccion.TabIndex = 7
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.NuiPanel1)
        Me.PanelControl1.Location = New System.Drawing.Point(223, 377)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(989, 409)
        Me.PanelControl1.TabIndex = 198
        '
        'NuiPanel1
        '
        Me.NuiPanel1.Border.Style = Nevron.UI.BorderStyle3D.Sunken
        Me.NuiPanel1.Controls.Add(Me.IC)
        Me.NuiPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NuiPanel1.Location = New System.Drawing.Point(3, 3)
        Me.NuiPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NuiPanel1.Name = "NuiPanel1"
        Me.NuiPanel1.Size = New System.Drawing.Size(983, 403)
        Me.NuiPanel1.TabIndex = 193
        Me.NuiPanel1.Text = "NuiPanel1"
        '
        'IC
        '
        Me.IC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IC.Location = New System.Drawing.Point(0, 0)
        Me.IC.Margin = New System.Windows.Forms.Padding(5)
        Me.IC.Name = "IC"
        Me.IC.Size = New System.Drawing.Size(983, 403)
        Me.IC.TabIndex = 187
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(10, 569)
        Me.Logo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(173, 160)
        Me.Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Logo.TabIndex = 197
        Me.Logo.TabStop = False
        Me.Logo.Visible = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(16, 284)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(40, 17)
        Me.LabelControl2.TabIndex = 196
        Me.LabelControl2.Text = "Hasta"
        '
        'Dev_LstAñoHasta
        '
        Me.Dev_LstAñoHasta.Location = New System.Drawing.Point(10, 308)
        Me.Dev_LstAñoHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAñoHasta.Name = "Dev_LstAñoHasta"
        Me.Dev_LstAñoHasta.Size = New System.Drawing.Size(77, 239)
        Me.Dev_LstAñoHasta.TabIndex = 0
        '
        'Dev_LstMesHasta
        '
        Me.Dev_LstMesHasta.Location = New System.Drawing.Point(89, 308)
        Me.Dev_LstMesHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMesHasta.Name = "Dev_LstMesHasta"
        Me.Dev_LstMesHasta.Size = New System.Drawing.Size(94, 239)
        Me.Dev_LstMesHasta.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(16, 10)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(42, 17)
        Me.LabelControl1.TabIndex = 195
        Me.LabelControl1.Text = "Desde"
        '
        'Dev_LstAñoDesde
        '
        Me.Dev_LstAñoDesde.Location = New System.Drawing.Point(10, 33)
        Me.Dev_LstAñoDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAñoDesde.Name = "Dev_LstAñoDesde"
        Me.Dev_LstAñoDesde.Size = New System.Drawing.Size(77, 239)
        Me.Dev_LstAñoDesde.TabIndex = 0
        '
        'Dev_LstMesDesde
        '
        Me.Dev_LstMesDesde.Location = New System.Drawing.Point(89, 33)
        Me.Dev_LstMesDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMesDesde.Name = "Dev_LstMesDesde"
        Me.Dev_LstMesDesde.Size = New System.Drawing.Size(94, 239)
        Me.Dev_LstMesDesde.TabIndex = 1
        '
        'GrpImpExpConsultas
        '
        Me.GrpImpExpConsultas.Controls.Add(Me.btnCerrar)
        Me.GrpImpExpConsultas.Controls.Add(Me.btnImportar)
        Me.GrpImpExpConsultas.Controls.Add(Me.txtRuta)
        Me.GrpImpExpConsultas.Controls.Add(Me.lblRutaFichero)
        Me.GrpImpExpConsultas.Controls.Add(Me.btnExportar)
        Me.GrpImpExpConsultas.Controls.Add(Me.btnBuscar)
        Me.GrpImpExpConsultas.Location = New System.Drawing.Point(190, 608)
        Me.GrpImpExpConsultas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpImpExpConsultas.Name = "GrpImpExpConsultas"
        Me.GrpImpExpConsultas.Size = New System.Drawing.Size(419, 130)
        Me.GrpImpExpConsultas.TabIndex = 192
        Me.GrpImpExpConsultas.Text = "Exportar / Importar Consultas"
        Me.GrpImpExpConsultas.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Appearance.Image = My.Resources.Resources.Windows_Close_Program_16x16
        Me.btnCerrar.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerrar.Appearance.Options.UseImage = True
        Me.btnCerrar.Appearance.Options.UseImageAlign = True
        Me.btnCerrar.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCerrar.Location = New System.Drawing.Point(391, 0)
        Me.btnCerrar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(22, 20)
        Me.btnCerrar.TabIndex = 5
        '
        'btnImportar
        '
        Me.btnImportar.Location = New System.Drawing.Point(325, 95)
        Me.btnImportar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(87, 28)
        Me.btnImportar.TabIndex = 4
        Me.btnImportar.Text = "Importar"
        '
        'txtRuta
        '
        Me.txtRuta.Location = New System.Drawing.Point(6, 59)
        Me.txtRuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRuta.MenuManager = Me.BarManager1
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(407, 22)
        Me.txtRuta.TabIndex = 3
        '
        'lblRutaFichero
        '
        Me.lblRutaFichero.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRutaFichero.Appearance.Options.UseFont = True
        Me.lblRutaFichero.Location = New System.Drawing.Point(8, 36)
        Me.lblRutaFichero.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblRutaFichero.Name = "lblRutaFichero"
        Me.lblRutaFichero.Size = New System.Drawing.Size(113, 17)
        Me.lblRutaFichero.TabIndex = 2
        Me.lblRutaFichero.Text = "Ruta del fichero:"
        '
        'btnExportar
        '
        Me.btnExportar.Location = New System.Drawing.Point(325, 95)
        Me.btnExportar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(87, 28)
        Me.btnExportar.TabIndex = 1
        Me.btnExportar.Text = "Exportar"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(8, 95)
        Me.btnBuscar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(87, 28)
        Me.btnBuscar.TabIndex = 0
        Me.btnBuscar.Text = "Buscar"
        '
        'Dev_TabControl
        '
        Me.Dev_TabControl.Location = New System.Drawing.Point(223, 5)
        Me.Dev_TabControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabControl.Name = "Dev_TabControl"
        Me.Dev_TabControl.SelectedTabPage = Me.Dev_TabProducto
        Me.Dev_TabControl.Size = New System.Drawing.Size(989, 379)
        Me.Dev_TabControl.TabIndex = 185
        Me.Dev_TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabProducto, Me.Dev_TabTerritorio, Me.Dev_TabCanales, Me.Dev_TabEficiencia})
        '
        'Dev_TabProducto
        '
        Me.Dev_TabProducto.Controls.Add(Me.GrpPMA)
        Me.Dev_TabProducto.Controls.Add(Me.GrpBatalla)
        Me.Dev_TabProducto.Controls.Add(Me.GrpAcabados)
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
        Me.Dev_TabProducto.Size = New System.Drawing.Size(987, 349)
        Me.Dev_TabProducto.Text = "Selección de Producto"
        '
        'GrpPMA
        '
        Me.GrpPMA.Controls.Add(Me.Dev_LstPMA)
        Me.GrpPMA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPMA.Location = New System.Drawing.Point(827, 293)
        Me.GrpPMA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPMA.Name = "GrpPMA"
        Me.GrpPMA.Size = New System.Drawing.Size(120, 28)
        Me.GrpPMA.TabIndex = 37
        Me.GrpPMA.Text = "PMA"
        Me.GrpPMA.Visible = False
        '
        'Dev_LstPMA
        '
        Me.Dev_LstPMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPMA.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstPMA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPMA.Name = "Dev_LstPMA"
        Me.Dev_LstPMA.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPMA.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPMA.TabIndex = 0
        '
        'GrpBatalla
        '
        Me.GrpBatalla.Controls.Add(Me.Dev_LstBatalla)
        Me.GrpBatalla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpBatalla.Location = New System.Drawing.Point(825, 260)
        Me.GrpBatalla.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpBatalla.Name = "GrpBatalla"
        Me.GrpBatalla.Size = New System.Drawing.Size(120, 28)
        Me.GrpBatalla.TabIndex = 36
        Me.GrpBatalla.Text = "Batalla"
        Me.GrpBatalla.Visible = False
        '
        'Dev_LstBatalla
        '
        Me.Dev_LstBatalla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstBatalla.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstBatalla.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstBatalla.Name = "Dev_LstBatalla"
        Me.Dev_LstBatalla.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstBatalla.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstBatalla.TabIndex = 0
        '
        'GrpAcabados
        '
        Me.GrpAcabados.Controls.Add(Me.Dev_LstAcabados)
        Me.GrpAcabados.Location = New System.Drawing.Point(820, 226)
        Me.GrpAcabados.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpAcabados.Name = "GrpAcabados"
        Me.GrpAcabados.Size = New System.Drawing.Size(120, 28)
        Me.GrpAcabados.TabIndex = 22
        Me.GrpAcabados.Text = "Acabados"
        Me.GrpAcabados.Visible = False
        '
        'Dev_LstAcabados
        '
        Me.Dev_LstAcabados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstAcabados.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstAcabados.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAcabados.Name = "Dev_LstAcabados"
        Me.Dev_LstAcabados.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstAcabados.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstAcabados.TabIndex = 0
        '
        'GrpVersion
        '
        Me.GrpVersion.Controls.Add(Me.Dev_LstVersion)
        Me.GrpVersion.Location = New System.Drawing.Point(622, 305)
        Me.GrpVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpVersion.Name = "GrpVersion"
        Me.GrpVersion.Size = New System.Drawing.Size(120, 28)
        Me.GrpVersion.TabIndex = 34
        Me.GrpVersion.Text = "Acabado/Versión"
        '
        'Dev_LstVersion
        '
        Me.Dev_LstVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstVersion.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstVersion.Name = "Dev_LstVersion"
        Me.Dev_LstVersion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstVersion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstVersion.TabIndex = 0
        '
        'GrpPromocion
        '
        Me.GrpPromocion.Controls.Add(Me.Dev_LstPromocion)
        Me.GrpPromocion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPromocion.Location = New System.Drawing.Point(622, 281)
        Me.GrpPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPromocion.Name = "GrpPromocion"
        Me.GrpPromocion.Size = New System.Drawing.Size(120, 28)
        Me.GrpPromocion.TabIndex = 33
        Me.GrpPromocion.Text = "Pr. Desc."
        '
        'Dev_LstPromocion
        '
        Me.Dev_LstPromocion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPromocion.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstPromocion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPromocion.Name = "Dev_LstPromocion"
        Me.Dev_LstPromocion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPromocion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPromocion.TabIndex = 0
        '
        'GrpPrecio
        '
        Me.GrpPrecio.Controls.Add(Me.Dev_LstPrecio)
        Me.GrpPrecio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPrecio.Location = New System.Drawing.Point(622, 256)
        Me.GrpPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPrecio.Name = "GrpPrecio"
        Me.GrpPrecio.Size = New System.Drawing.Size(120, 28)
        Me.GrpPrecio.TabIndex = 32
        Me.GrpPrecio.Text = "Precio"
        '
        'Dev_LstPrecio
        '
        Me.Dev_LstPrecio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPrecio.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstPrecio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPrecio.Name = "Dev_LstPrecio"
        Me.Dev_LstPrecio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPrecio.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPrecio.TabIndex = 0
        '
        'GrpPeso
        '
        Me.GrpPeso.Controls.Add(Me.Dev_LstPeso)
        Me.GrpPeso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPeso.Location = New System.Drawing.Point(622, 231)
        Me.GrpPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpPeso.Name = "GrpPeso"
        Me.GrpPeso.Size = New System.Drawing.Size(120, 28)
        Me.GrpPeso.TabIndex = 31
        Me.GrpPeso.Text = "Peso / PMA"
        '
        'Dev_LstPeso
        '
        Me.Dev_LstPeso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPeso.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstPeso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPeso.Name = "Dev_LstPeso"
        Me.Dev_LstPeso.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPeso.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstPeso.TabIndex = 0
        '
        'GrpCambio
        '
        Me.GrpCambio.Controls.Add(Me.Dev_LstCambio)
        Me.GrpCambio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCambio.Location = New System.Drawing.Point(622, 207)
        Me.GrpCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCambio.Name = "GrpCambio"
        Me.GrpCambio.Size = New System.Drawing.Size(120, 28)
        Me.GrpCambio.TabIndex = 30
        Me.GrpCambio.Text = "Cambio"
        '
        'Dev_LstCambio
        '
        Me.Dev_LstCambio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCambio.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstCambio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCambio.Name = "Dev_LstCambio"
        Me.Dev_LstCambio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCambio.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCambio.TabIndex = 0
        '
        'GrpNumCil
        '
        Me.GrpNumCil.Controls.Add(Me.Dev_LstNumCil)
        Me.GrpNumCil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpNumCil.Location = New System.Drawing.Point(622, 182)
        Me.GrpNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpNumCil.Name = "GrpNumCil"
        Me.GrpNumCil.Size = New System.Drawing.Size(120, 28)
        Me.GrpNumCil.TabIndex = 28
        Me.GrpNumCil.Text = "Nº Cilindros"
        '
        'Dev_LstNumCil
        '
        Me.Dev_LstNumCil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNumCil.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstNumCil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstNumCil.Name = "Dev_LstNumCil"
        Me.Dev_LstNumCil.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNumCil.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstNumCil.TabIndex = 0
        '
        'GrpCV
        '
        Me.GrpCV.Controls.Add(Me.Dev_LstCV)
        Me.GrpCV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCV.Location = New System.Drawing.Point(622, 158)
        Me.GrpCV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCV.Name = "GrpCV"
        Me.GrpCV.Size = New System.Drawing.Size(120, 28)
        Me.GrpCV.TabIndex = 29
        Me.GrpCV.Text = "CV."
        '
        'Dev_LstCV
        '
        Me.Dev_LstCV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCV.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstCV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCV.Name = "Dev_LstCV"
        Me.Dev_LstCV.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCV.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCV.TabIndex = 0
        '
        'GrpCC
        '
        Me.GrpCC.Controls.Add(Me.Dev_LstCC)
        Me.GrpCC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCC.Location = New System.Drawing.Point(622, 133)
        Me.GrpCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCC.Name = "GrpCC"
        Me.GrpCC.Size = New System.Drawing.Size(120, 28)
        Me.GrpCC.TabIndex = 27
        Me.GrpCC.Text = "CC."
        '
        'Dev_LstCC
        '
        Me.Dev_LstCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCC.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCC.Name = "Dev_LstCC"
        Me.Dev_LstCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCC.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstCC.TabIndex = 0
        '
        'GrpFuel
        '
        Me.GrpFuel.Controls.Add(Me.Dev_LstFuel)
        Me.GrpFuel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpFuel.Location = New System.Drawing.Point(622, 108)
        Me.GrpFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpFuel.Name = "GrpFuel"
        Me.GrpFuel.Size = New System.Drawing.Size(120, 28)
        Me.GrpFuel.TabIndex = 26
        Me.GrpFuel.Text = "Fuel / Co2"
        '
        'Dev_LstFuel
        '
        Me.Dev_LstFuel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstFuel.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstFuel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstFuel.Name = "Dev_LstFuel"
        Me.Dev_LstFuel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstFuel.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstFuel.TabIndex = 0
        '
        'GrpTraccion
        '
        Me.GrpTraccion.Controls.Add(Me.Dev_LstTraccion)
        Me.GrpTraccion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpTraccion.Location = New System.Drawing.Point(622, 84)
        Me.GrpTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpTraccion.Name = "GrpTraccion"
        Me.GrpTraccion.Size = New System.Drawing.Size(120, 28)
        Me.GrpTraccion.TabIndex = 25
        Me.GrpTraccion.Text = "Tracción"
        '
        'Dev_LstTraccion
        '
        Me.Dev_LstTraccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstTraccion.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstTraccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstTraccion.Name = "Dev_LstTraccion"
        Me.Dev_LstTraccion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstTraccion.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstTraccion.TabIndex = 0
        '
        'GrpNPtas
        '
        Me.GrpNPtas.Controls.Add(Me.Dev_LstNPtas)
        Me.GrpNPtas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpNPtas.Location = New System.Drawing.Point(622, 59)
        Me.GrpNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpNPtas.Name = "GrpNPtas"
        Me.GrpNPtas.Size = New System.Drawing.Size(120, 28)
        Me.GrpNPtas.TabIndex = 22
        Me.GrpNPtas.Text = "Batalla/NºPuert."
        '
        'Dev_LstNPtas
        '
        Me.Dev_LstNPtas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNPtas.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstNPtas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstNPtas.Name = "Dev_LstNPtas"
        Me.Dev_LstNPtas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNPtas.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstNPtas.TabIndex = 0
        '
        'GrpBodytype
        '
        Me.GrpBodytype.Controls.Add(Me.Dev_LstBodyType)
        Me.GrpBodytype.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpBodytype.Location = New System.Drawing.Point(622, 34)
        Me.GrpBodytype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpBodytype.Name = "GrpBodytype"
        Me.GrpBodytype.Size = New System.Drawing.Size(120, 28)
        Me.GrpBodytype.TabIndex = 23
        Me.GrpBodytype.Text = "BodyType"
        '
        'Dev_LstBodyType
        '
        Me.Dev_LstBodyType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstBodyType.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstBodyType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstBodyType.Name = "Dev_LstBodyType"
        Me.Dev_LstBodyType.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstBodyType.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstBodyType.TabIndex = 0
        '
        'GrpModelYear
        '
        Me.GrpModelYear.Controls.Add(Me.Dev_LstModelYear)
        Me.GrpModelYear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpModelYear.Location = New System.Drawing.Point(622, 10)
        Me.GrpModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpModelYear.Name = "GrpModelYear"
        Me.GrpModelYear.Size = New System.Drawing.Size(120, 28)
        Me.GrpModelYear.TabIndex = 20
        Me.GrpModelYear.Text = "Serie"
        '
        'Dev_LstModelYear
        '
        Me.Dev_LstModelYear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelYear.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstModelYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstModelYear.Name = "Dev_LstModelYear"
        Me.Dev_LstModelYear.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelYear.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstModelYear.TabIndex = 0
        '
        'GrpEmisiones
        '
        Me.GrpEmisiones.Controls.Add(Me.Dev_LstEmisiones)
        Me.GrpEmisiones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpEmisiones.Location = New System.Drawing.Point(822, 193)
        Me.GrpEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpEmisiones.Name = "GrpEmisiones"
        Me.GrpEmisiones.Size = New System.Drawing.Size(120, 28)
        Me.GrpEmisiones.TabIndex = 21
        Me.GrpEmisiones.Text = "Emisiones"
        Me.GrpEmisiones.Visible = False
        '
        'Dev_LstEmisiones
        '
        Me.Dev_LstEmisiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstEmisiones.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstEmisiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstEmisiones.Name = "Dev_LstEmisiones"
        Me.Dev_LstEmisiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstEmisiones.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstEmisiones.TabIndex = 0
        '
        'GrpSerieAño
        '
        Me.GrpSerieAño.Controls.Add(Me.Dev_LstSerieAño)
        Me.GrpSerieAño.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSerieAño.Location = New System.Drawing.Point(822, 129)
        Me.GrpSerieAño.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSerieAño.Name = "GrpSerieAño"
        Me.GrpSerieAño.Size = New System.Drawing.Size(120, 28)
        Me.GrpSerieAño.TabIndex = 24
        Me.GrpSerieAño.Text = "Año Serie"
        Me.GrpSerieAño.Visible = False
        '
        'Dev_LstSerieAño
        '
        Me.Dev_LstSerieAño.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieAño.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSerieAño.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSerieAño.Name = "Dev_LstSerieAño"
        Me.Dev_LstSerieAño.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieAño.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstSerieAño.TabIndex = 0
        '
        'GrpSerieMes
        '
        Me.GrpSerieMes.Controls.Add(Me.Dev_LstSerieMes)
        Me.GrpSerieMes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSerieMes.Location = New System.Drawing.Point(822, 160)
        Me.GrpSerieMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSerieMes.Name = "GrpSerieMes"
        Me.GrpSerieMes.Size = New System.Drawing.Size(120, 28)
        Me.GrpSerieMes.TabIndex = 35
        Me.GrpSerieMes.Text = "Mes Serie"
        Me.GrpSerieMes.Visible = False
        '
        'Dev_LstSerieMes
        '
        Me.Dev_LstSerieMes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieMes.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSerieMes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSerieMes.Name = "Dev_LstSerieMes"
        Me.Dev_LstSerieMes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieMes.Size = New System.Drawing.Size(116, 0)
        Me.Dev_LstSerieMes.TabIndex = 0
        '
        'GrpModelo
        '
        Me.GrpModelo.Controls.Add(Me.Dev_LstModelo)
        Me.GrpModelo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpModelo.Location = New System.Drawing.Point(465, 10)
        Me.GrpModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpModelo.Name = "GrpModelo"
        Me.GrpModelo.Size = New System.Drawing.Size(152, 326)
        Me.GrpModelo.TabIndex = 15
        Me.GrpModelo.Text = "Modelo"
        '
        'Dev_LstModelo
        '
        Me.Dev_LstModelo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstModelo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelo.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstModelo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstModelo.Name = "Dev_LstModelo"
        Me.Dev_LstModelo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelo.Size = New System.Drawing.Size(148, 296)
        Me.Dev_LstModelo.TabIndex = 0
        '
        'GrpSegCC
        '
        Me.GrpSegCC.Controls.Add(Me.Dev_LstSegCC)
        Me.GrpSegCC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSegCC.Location = New System.Drawing.Point(3, 229)
        Me.GrpSegCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSegCC.Name = "GrpSegCC"
        Me.GrpSegCC.Size = New System.Drawing.Size(152, 107)
        Me.GrpSegCC.TabIndex = 5
        Me.GrpSegCC.Text = "Segmento CC."
        '
        'Dev_LstSegCC
        '
        Me.Dev_LstSegCC.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSegCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegCC.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSegCC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSegCC.Name = "Dev_LstSegCC"
        Me.Dev_LstSegCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegCC.Size = New System.Drawing.Size(148, 77)
        Me.Dev_LstSegCC.TabIndex = 0
        '
        'GrpMarca
        '
        Me.GrpMarca.Controls.Add(Me.btnMarcasFavoritas)
        Me.GrpMarca.Controls.Add(Me.Dev_LstMarca)
        Me.GrpMarca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpMarca.Location = New System.Drawing.Point(311, 10)
        Me.GrpMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMarca.Name = "GrpMarca"
        Me.GrpMarca.Size = New System.Drawing.Size(152, 326)
        Me.GrpMarca.TabIndex = 14
        Me.GrpMarca.Text = "Marca"
        '
        'btnMarcasFavoritas
        '
        Me.btnMarcasFavoritas.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnMarcasFavoritas.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnMarcasFavoritas.Appearance.Options.UseBackColor = True
        Me.btnMarcasFavoritas.Appearance.Options.UseFont = True
        Me.btnMarcasFavoritas.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnMarcasFavoritas.ImageOptions.Image = My.Resources.Resources.feature_16x16
        Me.btnMarcasFavoritas.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnMarcasFavoritas.Location = New System.Drawing.Point(126, 1)
        Me.btnMarcasFavoritas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMarcasFavoritas.Name = "btnMarcasFavoritas"
        Me.btnMarcasFavoritas.Size = New System.Drawing.Size(26, 22)
        Me.btnMarcasFavoritas.TabIndex = 1
        Me.btnMarcasFavoritas.ToolTipTitle = "Seleccionar marcas favoritas"
        '
        'Dev_LstMarca
        '
        Me.Dev_LstMarca.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Dev_LstMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMarca.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMarca.Name = "Dev_LstMarca"
        Me.Dev_LstMarca.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMarca.Size = New System.Drawing.Size(148, 296)
        Me.Dev_LstMarca.TabIndex = 0
        '
        'GrpMercado
        '
        Me.GrpMercado.Controls.Add(Me.Dev_LstMercado)
        Me.GrpMercado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpMercado.Location = New System.Drawing.Point(3, 119)
        Me.GrpMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMercado.Name = "GrpMercado"
        Me.GrpMercado.Size = New System.Drawing.Size(152, 107)
        Me.GrpMercado.TabIndex = 4
        Me.GrpMercado.Text = "Mercado"
        '
        'Dev_LstMercado
        '
        Me.Dev_LstMercado.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMercado.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMercado.Name = "Dev_LstMercado"
        Me.Dev_LstMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMercado.Size = New System.Drawing.Size(148, 77)
        Me.Dev_LstMercado.TabIndex = 0
        '
        'GrpSubSegmento
        '
        Me.GrpSubSegmento.Controls.Add(Me.Dev_LstSubSegmento)
        Me.GrpSubSegmento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSubSegmento.Location = New System.Drawing.Point(159, 176)
        Me.GrpSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSubSegmento.Name = "GrpSubSegmento"
        Me.GrpSubSegmento.Size = New System.Drawing.Size(149, 160)
        Me.GrpSubSegmento.TabIndex = 13
        Me.GrpSubSegmento.Text = "Sub Segmento"
        '
        'Dev_LstSubSegmento
        '
        Me.Dev_LstSubSegmento.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSubSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSubSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSubSegmento.Name = "Dev_LstSubSegmento"
        Me.Dev_LstSubSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSubSegmento.Size = New System.Drawing.Size(145, 130)
        Me.Dev_LstSubSegmento.TabIndex = 0
        '
        'GrpLicencias
        '
        Me.GrpLicencias.Controls.Add(Me.Dev_LstLicencias)
        Me.GrpLicencias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpLicencias.Location = New System.Drawing.Point(3, 10)
        Me.GrpLicencias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpLicencias.Name = "GrpLicencias"
        Me.GrpLicencias.Size = New System.Drawing.Size(152, 107)
        Me.GrpLicencias.TabIndex = 3
        Me.GrpLicencias.Text = "Licencias"
        '
        'Dev_LstLicencias
        '
        Me.Dev_LstLicencias.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstLicencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstLicencias.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstLicencias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstLicencias.Name = "Dev_LstLicencias"
        Me.Dev_LstLicencias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstLicencias.Size = New System.Drawing.Size(148, 77)
        Me.Dev_LstLicencias.TabIndex = 0
        '
        'GrpSegmento
        '
        Me.GrpSegmento.Controls.Add(Me.Dev_LstSegmento)
        Me.GrpSegmento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSegmento.Location = New System.Drawing.Point(159, 10)
        Me.GrpSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSegmento.Name = "GrpSegmento"
        Me.GrpSegmento.Size = New System.Drawing.Size(149, 160)
        Me.GrpSegmento.TabIndex = 12
        Me.GrpSegmento.Text = "Segmento"
        '
        'Dev_LstSegmento
        '
        Me.Dev_LstSegmento.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSegmento.Name = "Dev_LstSegmento"
        Me.Dev_LstSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegmento.Size = New System.Drawing.Size(145, 130)
        Me.Dev_LstSegmento.TabIndex = 0
        '
        'Dev_TabTerritorio
        '
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpAM)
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
        Me.Dev_TabTerritorio.Size = New System.Drawing.Size(987, 349)
        Me.Dev_TabTerritorio.Text = "Selección de Territorio"
        '
        'GrpAM
        '
        Me.GrpAM.Controls.Add(Me.Dev_LstAM)
        Me.GrpAM.Enabled = False
        Me.GrpAM.Location = New System.Drawing.Point(162, 10)
        Me.GrpAM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpAM.Name = "GrpAM"
        Me.GrpAM.Size = New System.Drawing.Size(152, 121)
        Me.GrpAM.TabIndex = 20
        Me.GrpAM.Text = "Area Manager"
        '
        'Dev_LstAM
        '
        Me.Dev_LstAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstAM.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstAM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstAM.Name = "Dev_LstAM"
        Me.Dev_LstAM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstAM.Size = New System.Drawing.Size(148, 91)
        Me.Dev_LstAM.TabIndex = 0
        '
        'GrpConcesiones
        '
        Me.GrpConcesiones.Controls.Add(Me.Dev_LstConcesiones)
        Me.GrpConcesiones.Enabled = False
        Me.GrpConcesiones.Location = New System.Drawing.Point(317, 10)
        Me.GrpConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpConcesiones.Name = "GrpConcesiones"
        Me.GrpConcesiones.Size = New System.Drawing.Size(226, 325)
        Me.GrpConcesiones.TabIndex = 12
        Me.GrpConcesiones.Text = "Concesiones"
        '
        'Dev_LstConcesiones
        '
        Me.Dev_LstConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstConcesiones.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstConcesiones.Name = "Dev_LstConcesiones"
        Me.Dev_LstConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstConcesiones.Size = New System.Drawing.Size(222, 295)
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
        Me.Dev_LstPtosVenta.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstPtosVenta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstPtosVenta.Name = "Dev_LstPtosVenta"
        Me.Dev_LstPtosVenta.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPtosVenta.Size = New System.Drawing.Size(222, 93)
        Me.Dev_LstPtosVenta.TabIndex = 0
        '
        'Dev_txtFiltro
        '
        Me.Dev_txtFiltro.Enabled = False
        Me.Dev_txtFiltro.Location = New System.Drawing.Point(782, 305)
        Me.Dev_txtFiltro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtFiltro.MenuManager = Me.BarManager1
        Me.Dev_txtFiltro.Name = "Dev_txtFiltro"
        Me.Dev_txtFiltro.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtFiltro.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtFiltro.Size = New System.Drawing.Size(114, 22)
        Me.Dev_txtFiltro.TabIndex = 18
        '
        'Dev_lblFiltro
        '
        Me.Dev_lblFiltro.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblFiltro.Appearance.Options.UseFont = True
        Me.Dev_lblFiltro.Enabled = False
        Me.Dev_lblFiltro.Location = New System.Drawing.Point(703, 309)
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
        Me.GrpCP.Location = New System.Drawing.Point(903, 10)
        Me.GrpCP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCP.Name = "GrpCP"
        Me.GrpCP.Size = New System.Drawing.Size(75, 326)
        Me.GrpCP.TabIndex = 14
        Me.GrpCP.Text = "Cp."
        '
        'Dev_LstCP
        '
        Me.Dev_LstCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCP.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstCP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCP.Name = "Dev_LstCP"
        Me.Dev_LstCP.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCP.Size = New System.Drawing.Size(71, 296)
        Me.Dev_LstCP.TabIndex = 0
        '
        'GrpMunicipio
        '
        Me.GrpMunicipio.Controls.Add(Me.Dev_LstMunicipio)
        Me.GrpMunicipio.Enabled = False
        Me.GrpMunicipio.Location = New System.Drawing.Point(703, 10)
        Me.GrpMunicipio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpMunicipio.Name = "GrpMunicipio"
        Me.GrpMunicipio.Size = New System.Drawing.Size(195, 290)
        Me.GrpMunicipio.TabIndex = 16
        Me.GrpMunicipio.Text = "Municipio"
        '
        'Dev_LstMunicipio
        '
        Me.Dev_LstMunicipio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMunicipio.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstMunicipio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstMunicipio.Name = "Dev_LstMunicipio"
        Me.Dev_LstMunicipio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMunicipio.Size = New System.Drawing.Size(191, 260)
        Me.Dev_LstMunicipio.TabIndex = 0
        '
        'GrpProvincia
        '
        Me.GrpProvincia.Controls.Add(Me.Dev_LstProvincia)
        Me.GrpProvincia.Enabled = False
        Me.GrpProvincia.Location = New System.Drawing.Point(548, 10)
        Me.GrpProvincia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpProvincia.Name = "GrpProvincia"
        Me.GrpProvincia.Size = New System.Drawing.Size(152, 326)
        Me.GrpProvincia.TabIndex = 15
        Me.GrpProvincia.Text = "Provincia"
        '
        'Dev_LstProvincia
        '
        Me.Dev_LstProvincia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstProvincia.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstProvincia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstProvincia.Name = "Dev_LstProvincia"
        Me.Dev_LstProvincia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstProvincia.Size = New System.Drawing.Size(148, 296)
        Me.Dev_LstProvincia.TabIndex = 0
        '
        'GrpZonas
        '
        Me.GrpZonas.Controls.Add(Me.Dev_LstZonas)
        Me.GrpZonas.Enabled = False
        Me.GrpZonas.Location = New System.Drawing.Point(161, 135)
        Me.GrpZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpZonas.Name = "GrpZonas"
        Me.GrpZonas.Size = New System.Drawing.Size(152, 203)
        Me.GrpZonas.TabIndex = 13
        Me.GrpZonas.Text = "Zonas"
        '
        'Dev_LstZonas
        '
        Me.Dev_LstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstZonas.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstZonas.Name = "Dev_LstZonas"
        Me.Dev_LstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstZonas.Size = New System.Drawing.Size(148, 173)
        Me.Dev_LstZonas.TabIndex = 0
        '
        'GrpRegiones
        '
        Me.GrpRegiones.Controls.Add(Me.Dev_LstRegiones)
        Me.GrpRegiones.Enabled = False
        Me.GrpRegiones.Location = New System.Drawing.Point(6, 10)
        Me.GrpRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpRegiones.Name = "GrpRegiones"
        Me.GrpRegiones.Size = New System.Drawing.Size(152, 326)
        Me.GrpRegiones.TabIndex = 11
        Me.GrpRegiones.Text = "Regiones"
        '
        'Dev_LstRegiones
        '
        Me.Dev_LstRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRegiones.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstRegiones.Name = "Dev_LstRegiones"
        Me.Dev_LstRegiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRegiones.Size = New System.Drawing.Size(148, 296)
        Me.Dev_LstRegiones.TabIndex = 0
        '
        'Dev_TabCanales
        '
        Me.Dev_TabCanales.Controls.Add(Me.GrpServicio)
        Me.Dev_TabCanales.Controls.Add(Me.GrpActividad)
        Me.Dev_TabCanales.Controls.Add(Me.GrpTipoMatricula)
        Me.Dev_TabCanales.Controls.Add(Me.GrpSubCanales)
        Me.Dev_TabCanales.Controls.Add(Me.GrpCanales)
        Me.Dev_TabCanales.Controls.Add(Me.GrpRenting)
        Me.Dev_TabCanales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabCanales.Name = "Dev_TabCanales"
        Me.Dev_TabCanales.Size = New System.Drawing.Size(987, 349)
        Me.Dev_TabCanales.Text = "Selección de Canales"
        '
        'GrpServicio
        '
        Me.GrpServicio.Controls.Add(Me.Dev_LstServicio)
        Me.GrpServicio.Location = New System.Drawing.Point(766, 10)
        Me.GrpServicio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpServicio.Name = "GrpServicio"
        Me.GrpServicio.Size = New System.Drawing.Size(181, 326)
        Me.GrpServicio.TabIndex = 15
        Me.GrpServicio.Text = "Servicio"
        '
        'Dev_LstServicio
        '
        Me.Dev_LstServicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstServicio.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstServicio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstServicio.Name = "Dev_LstServicio"
        Me.Dev_LstServicio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstServicio.Size = New System.Drawing.Size(177, 296)
        Me.Dev_LstServicio.TabIndex = 0
        '
        'GrpActividad
        '
        Me.GrpActividad.Controls.Add(Me.Dev_LstActividad)
        Me.GrpActividad.Location = New System.Drawing.Point(576, 10)
        Me.GrpActividad.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpActividad.Name = "GrpActividad"
        Me.GrpActividad.Size = New System.Drawing.Size(181, 326)
        Me.GrpActividad.TabIndex = 14
        Me.GrpActividad.Text = "Actividad"
        '
        'Dev_LstActividad
        '
        Me.Dev_LstActividad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstActividad.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstActividad.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstActividad.Name = "Dev_LstActividad"
        Me.Dev_LstActividad.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstActividad.Size = New System.Drawing.Size(177, 296)
        Me.Dev_LstActividad.TabIndex = 0
        '
        'GrpTipoMatricula
        '
        Me.GrpTipoMatricula.Controls.Add(Me.Dev_LstTipoMatricula)
        Me.GrpTipoMatricula.Location = New System.Drawing.Point(385, 10)
        Me.GrpTipoMatricula.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpTipoMatricula.Name = "GrpTipoMatricula"
        Me.GrpTipoMatricula.Size = New System.Drawing.Size(181, 326)
        Me.GrpTipoMatricula.TabIndex = 13
        Me.GrpTipoMatricula.Text = "Tipo de matrícula"
        '
        'Dev_LstTipoMatricula
        '
        Me.Dev_LstTipoMatricula.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstTipoMatricula.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstTipoMatricula.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstTipoMatricula.Name = "Dev_LstTipoMatricula"
        Me.Dev_LstTipoMatricula.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstTipoMatricula.Size = New System.Drawing.Size(177, 296)
        Me.Dev_LstTipoMatricula.TabIndex = 0
        '
        'GrpSubCanales
        '
        Me.GrpSubCanales.Controls.Add(Me.Dev_LstSubCanales)
        Me.GrpSubCanales.Location = New System.Drawing.Point(195, 10)
        Me.GrpSubCanales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpSubCanales.Name = "GrpSubCanales"
        Me.GrpSubCanales.Size = New System.Drawing.Size(181, 326)
        Me.GrpSubCanales.TabIndex = 12
        Me.GrpSubCanales.Text = "Subcanales"
        '
        'Dev_LstSubCanales
        '
        Me.Dev_LstSubCanales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSubCanales.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstSubCanales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstSubCanales.Name = "Dev_LstSubCanales"
        Me.Dev_LstSubCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSubCanales.Size = New System.Drawing.Size(177, 296)
        Me.Dev_LstSubCanales.TabIndex = 0
        '
        'GrpCanales
        '
        Me.GrpCanales.Controls.Add(Me.Dev_LstCanales)
        Me.GrpCanales.Location = New System.Drawing.Point(3, 126)
        Me.GrpCanales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCanales.Name = "GrpCanales"
        Me.GrpCanales.Size = New System.Drawing.Size(181, 210)
        Me.GrpCanales.TabIndex = 11
        Me.GrpCanales.Text = "Canales"
        '
        'Dev_LstCanales
        '
        Me.Dev_LstCanales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCanales.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstCanales.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCanales.Name = "Dev_LstCanales"
        Me.Dev_LstCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCanales.Size = New System.Drawing.Size(177, 180)
        Me.Dev_LstCanales.TabIndex = 0
        '
        'GrpRenting
        '
        Me.GrpRenting.Controls.Add(Me.Dev_LstRenting)
        Me.GrpRenting.Location = New System.Drawing.Point(3, 10)
        Me.GrpRenting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpRenting.Name = "GrpRenting"
        Me.GrpRenting.Size = New System.Drawing.Size(181, 108)
        Me.GrpRenting.TabIndex = 16
        Me.GrpRenting.Text = "Renting"
        '
        'Dev_LstRenting
        '
        Me.Dev_LstRenting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRenting.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstRenting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstRenting.Name = "Dev_LstRenting"
        Me.Dev_LstRenting.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRenting.Size = New System.Drawing.Size(177, 78)
        Me.Dev_LstRenting.TabIndex = 0
        '
        'Dev_TabEficiencia
        '
        Me.Dev_TabEficiencia.Controls.Add(Me.PictureBox2)
        Me.Dev_TabEficiencia.Controls.Add(Me.PictureBox1)
        Me.Dev_TabEficiencia.Controls.Add(Me.GrpEficiencia)
        Me.Dev_TabEficiencia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabEficiencia.Name = "Dev_TabEficiencia"
        Me.Dev_TabEficiencia.Size = New System.Drawing.Size(987, 349)
        Me.Dev_TabEficiencia.Text = "Selección de Cl. IDAE"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(160, 10)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(133, 44)
        Me.PictureBox2.TabIndex = 20
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Eficiencia
        Me.PictureBox1.Location = New System.Drawing.Point(160, 59)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, 242)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'GrpEficiencia
        '
        Me.GrpEficiencia.Controls.Add(Me.Dev_LstEficiencia)
        Me.GrpEficiencia.Location = New System.Drawing.Point(3, 10)
        Me.GrpEficiencia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpEficiencia.Name = "GrpEficiencia"
        Me.GrpEficiencia.Size = New System.Drawing.Size(152, 326)
        Me.GrpEficiencia.TabIndex = 16
        Me.GrpEficiencia.Text = "Cl. IDAE"
        '
        'Dev_LstEficiencia
        '
        Me.Dev_LstEficiencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstEficiencia.Location = New System.Drawing.Point(2, 28)
        Me.Dev_LstEficiencia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstEficiencia.Name = "Dev_LstEficiencia"
        Me.Dev_LstEficiencia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstEficiencia.Size = New System.Drawing.Size(148, 296)
        Me.Dev_LstEficiencia.TabIndex = 0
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
        'frmSeleccion_new
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1276, 892)
        Me.Controls.Add(Me.pnlSeleccion)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmSeleccion_new.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmSeleccion_new.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(986, 745)
        Me.Name = "frmSeleccion_new"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selección {SIMMIX}"
        CType(Me.RepositoryItemMarqueeProgressBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopVentas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopInformeRedModificada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbCargando, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeleccion.ResumeLayout(False)
        Me.pnlSeleccion.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.NuiPanel1.ResumeLayout(False)
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpImpExpConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpImpExpConsultas.ResumeLayout(False)
        Me.GrpImpExpConsultas.PerformLayout()
        CType(Me.txtRuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabControl.ResumeLayout(False)
        Me.Dev_TabProducto.ResumeLayout(False)
        CType(Me.GrpPMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPMA.ResumeLayout(False)
        CType(Me.Dev_LstPMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpBatalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBatalla.ResumeLayout(False)
        CType(Me.Dev_LstBatalla, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAcabados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAcabados.ResumeLayout(False)
        CType(Me.Dev_LstAcabados, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Dev_TabTerritorio.ResumeLayout(False)
        Me.Dev_TabTerritorio.PerformLayout()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAM.ResumeLayout(False)
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Dev_TabCanales.ResumeLayout(False)
        CType(Me.GrpServicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpServicio.ResumeLayout(False)
        CType(Me.Dev_LstServicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpActividad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpActividad.ResumeLayout(False)
        CType(Me.Dev_LstActividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpTipoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTipoMatricula.ResumeLayout(False)
        CType(Me.Dev_LstTipoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSubCanales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSubCanales.ResumeLayout(False)
        CType(Me.Dev_LstSubCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCanales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCanales.ResumeLayout(False)
        CType(Me.Dev_LstCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpRenting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRenting.ResumeLayout(False)
        CType(Me.Dev_LstRenting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabEficiencia.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpEficiencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpEficiencia.ResumeLayout(False)
        CType(Me.Dev_LstEficiencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
