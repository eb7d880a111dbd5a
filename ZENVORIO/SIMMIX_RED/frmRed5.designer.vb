Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRed5))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PopMenuConcesiones = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarBtnAsignar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBorrarTerritorio = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuAMan = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuZonas = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuConcesiones = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuPv = New DevExpress.XtraBars.BarSubItem()
        Me.btnPVInsertar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPVBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.chkSplitTerritorio = New DevExpress.XtraBars.BarCheckItem()
        Me.btnSplitsTerritorio = New DevExpress.XtraBars.BarButtonItem()
        Me.btnConcesionesPtes = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuRegiones = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnInsertarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuPVAsig = New DevExpress.XtraBars.BarSubItem()
        Me.chkSplitTerritorioAsign = New DevExpress.XtraBars.BarCheckItem()
        Me.btnSplitsTerritorioAsig = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuDownload = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenuUpload = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.btnPVEditar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckPVSplit = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.chkSplitTerritorioAsig = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.Dev_Mapa = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlMapas = New DevExpress.XtraEditors.PanelControl()
        Me.FrmMapaSeleccion1 = New frmMapaSeleccion()
        Me.Dev_Asignacion = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAsignacion = New DevExpress.XtraEditors.PanelControl()
        Me.grdAsignacion = New DevExpress.XtraGrid.GridControl()
        Me.gvAsignacion = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GCAsigFiltro = New DevExpress.XtraEditors.GroupControl()
        Me.txtAsigFiltro = New DevExpress.XtraEditors.TextEdit()
        Me.lblAsigFiltrar = New DevExpress.XtraEditors.LabelControl()
        Me.GCAsigCPs = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigCPs = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigMunicipios = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigMunicipios = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_Mantenimiento = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlMantenimiento = New DevExpress.XtraEditors.PanelControl()
        Me.GC_PV = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl32 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVAM = New DevExpress.XtraEditors.TextEdit()
        Me.lbPVAM = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl27 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVCod = New DevExpress.XtraEditors.TextEdit()
        Me.lbPVCodPv = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl14 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVN = New DevExpress.XtraEditors.TextEdit()
        Me.lbPVPV = New DevExpress.XtraEditors.LabelControl()
        Me.btnMantPVGuardarSinMapa = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl15 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVFax = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl16 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVTel = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl17 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVMail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl18 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVContacto = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl19 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVDireccion = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl20 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantPVCP = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl21 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantPVLocalidad = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl22 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantPVProvincia = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl23 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVConcesN = New DevExpress.XtraEditors.TextEdit()
        Me.lbPVCon = New DevExpress.XtraEditors.LabelControl()
        Me.btnMantPVAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantPVCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl24 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVNombre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl25 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantPVZona = New DevExpress.XtraEditors.TextEdit()
        Me.lbPVZona = New DevExpress.XtraEditors.LabelControl()
        Me.GC_Concesiones = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl33 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesAM = New DevExpress.XtraEditors.TextEdit()
        Me.lbConcesionAM = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl28 = New DevExpress.XtraEditors.GroupControl()
        Me.checkOpenPoint = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl26 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesCod = New DevExpress.XtraEditors.TextEdit()
        Me.lbConcesionCodCon = New DevExpress.XtraEditors.LabelControl()
        Me.btnMantConcesGuardarSinMapa = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl13 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesFax = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.GC_Exp_Imp = New DevExpress.XtraEditors.GroupControl()
        Me.btnMantExpImpBuscar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantExpImpCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantExpImpImportar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantExpImpExportar = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Pb = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Dev_Cont3 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantExpImpRuta = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb2Ruta = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl12 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesTelefono = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl11 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesMail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl10 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesContacto = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl9 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesDireccion = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl8 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantConcesCP = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl7 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantConcesLocalidad = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.cmbMantConcesProvincia = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesN = New DevExpress.XtraEditors.TextEdit()
        Me.lbConcesionCon = New DevExpress.XtraEditors.LabelControl()
        Me.btnMantConcesAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantConcesCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesNombre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantConcesZona = New DevExpress.XtraEditors.TextEdit()
        Me.lbConcesionZona = New DevExpress.XtraEditors.LabelControl()
        Me.GC_AM = New DevExpress.XtraEditors.GroupControl()
        Me.btnMantAMAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantAMCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl30 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantAMNombre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl31 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantAMN = New DevExpress.XtraEditors.TextEdit()
        Me.lbAMAM = New DevExpress.XtraEditors.LabelControl()
        Me.GC_Zonas = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl29 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantZonaAM = New DevExpress.XtraEditors.TextEdit()
        Me.lbZonaAM = New DevExpress.XtraEditors.LabelControl()
        Me.btnMantZonaAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantZonaCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Cont2 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantZonaNombre = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb1Nombre = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_Cont1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantZonaN = New DevExpress.XtraEditors.TextEdit()
        Me.lbZonaZona = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_DockTab2 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.GCMantAM = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantAM = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantpv = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantPV = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantZonas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.GCMantProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantRegiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantRegiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GC_Regiones = New DevExpress.XtraEditors.GroupControl()
        Me.GCMantRegProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantRegProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnMantRegAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantRegCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantRegNombre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantRegN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.grdMantenimiento = New DevExpress.XtraGrid.GridControl()
        Me.gvMantenimiento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Dev_DockTab = New DevExpress.XtraTab.XtraTabControl()
        Me.lblDatoLastMod = New DevExpress.XtraEditors.LabelControl()
        Me.lblLastMod = New DevExpress.XtraEditors.LabelControl()
        Me.lblDatoFechaDesc = New DevExpress.XtraEditors.LabelControl()
        Me.lblFechaDescarga = New DevExpress.XtraEditors.LabelControl()
        Me.lblNombreEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.lblEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.chkUnirFilas = New System.Windows.Forms.CheckBox()
        Me.chkMostrarID = New System.Windows.Forms.CheckBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MyAlert = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.Imagenes32 = New System.Windows.Forms.ImageList(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.navAsignar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navMantener = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navBorrar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.tilenavTerritorio = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.tilenavAmanager = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.amanagerInsertar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.amanagerEditar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.amanagerBorrar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.tilenavZonas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.zonasInsertar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.zonasEditar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.zonasBorrar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.tilenavConcesiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.concInsertar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.concEditar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.concBorrar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.tilenavPuntosVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.pvInsertar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.pvEditar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.pvBorrar2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.pvSplitTerr2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.pvMostrarsplit2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.tilenavPuntosVentaASIG = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.pvSplitTerrASIG = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.pvMostrarSplitASIG = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.tilenavRegiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.regInsertar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.regEditar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.regBorrar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.NavButton2 = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navBorrarTerr = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navMostrar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navImprimir = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navPublicar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.zonasInsertar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.zonasEditar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.zonasBorrar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.concInsertar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.concEditar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.concBorrar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.TileNavSubItem1 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.TileNavSubItem2 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.TileNavSubItem3 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.TileNavSubItem8 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        CType(Me.PopMenuConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Mapa.SuspendLayout()
        CType(Me.pnlMapas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMapas.SuspendLayout()
        Me.Dev_Asignacion.SuspendLayout()
        CType(Me.pnlAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAsignacion.SuspendLayout()
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigFiltro.SuspendLayout()
        CType(Me.txtAsigFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigCPs.SuspendLayout()
        CType(Me.Dev_lstAsigCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigMunicipios.SuspendLayout()
        CType(Me.Dev_lstAsigMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigProvincias.SuspendLayout()
        CType(Me.Dev_lstAsigProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Mantenimiento.SuspendLayout()
        CType(Me.pnlMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMantenimiento.SuspendLayout()
        CType(Me.GC_PV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_PV.SuspendLayout()
        CType(Me.GroupControl32, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl32.SuspendLayout()
        CType(Me.txtMantPVAM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl27, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl27.SuspendLayout()
        CType(Me.txtMantPVCod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl14.SuspendLayout()
        CType(Me.txtMantPVN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl15.SuspendLayout()
        CType(Me.txtMantPVFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl16.SuspendLayout()
        CType(Me.txtMantPVTel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl17.SuspendLayout()
        CType(Me.txtMantPVMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl18.SuspendLayout()
        CType(Me.txtMantPVContacto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl19.SuspendLayout()
        CType(Me.txtMantPVDireccion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl20.SuspendLayout()
        CType(Me.cmbMantPVCP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl21.SuspendLayout()
        CType(Me.cmbMantPVLocalidad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl22.SuspendLayout()
        CType(Me.cmbMantPVProvincia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl23.SuspendLayout()
        CType(Me.txtMantPVConcesN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl24.SuspendLayout()
        CType(Me.txtMantPVNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl25, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl25.SuspendLayout()
        CType(Me.txtMantPVZona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Concesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_Concesiones.SuspendLayout()
        CType(Me.GroupControl33, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl33.SuspendLayout()
        CType(Me.txtMantConcesAM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl28, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl28.SuspendLayout()
        CType(Me.checkOpenPoint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl26, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl26.SuspendLayout()
        CType(Me.txtMantConcesCod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl13.SuspendLayout()
        CType(Me.txtMantConcesFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Exp_Imp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_Exp_Imp.SuspendLayout()
        CType(Me.Dev_Pb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont3.SuspendLayout()
        CType(Me.txtMantExpImpRuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl12.SuspendLayout()
        CType(Me.txtMantConcesTelefono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl11.SuspendLayout()
        CType(Me.txtMantConcesMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl10.SuspendLayout()
        CType(Me.txtMantConcesContacto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl9.SuspendLayout()
        CType(Me.txtMantConcesDireccion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl8.SuspendLayout()
        CType(Me.cmbMantConcesCP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl7.SuspendLayout()
        CType(Me.cmbMantConcesLocalidad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.cmbMantConcesProvincia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtMantConcesN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.txtMantConcesNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl6.SuspendLayout()
        CType(Me.txtMantConcesZona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_AM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_AM.SuspendLayout()
        CType(Me.GroupControl30, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl30.SuspendLayout()
        CType(Me.txtMantAMNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl31, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl31.SuspendLayout()
        CType(Me.txtMantAMN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Zonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_Zonas.SuspendLayout()
        CType(Me.GroupControl29, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl29.SuspendLayout()
        CType(Me.txtMantZonaAM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont2.SuspendLayout()
        CType(Me.txtMantZonaNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont1.SuspendLayout()
        CType(Me.txtMantZonaN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_DockTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab2.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.GCMantAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantAM.SuspendLayout()
        CType(Me.Dev_lstMantAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantpv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantpv.SuspendLayout()
        CType(Me.Dev_lstMantPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantConcesiones.SuspendLayout()
        CType(Me.Dev_lstMantConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantZonas.SuspendLayout()
        CType(Me.Dev_lstMantZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.GCMantProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantProvincias.SuspendLayout()
        CType(Me.Dev_lstMantProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantRegiones.SuspendLayout()
        CType(Me.Dev_lstMantRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Regiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GC_Regiones.SuspendLayout()
        CType(Me.GCMantRegProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantRegProvincias.SuspendLayout()
        CType(Me.Dev_lstMantRegProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtMantRegNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txtMantRegN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab.SuspendLayout()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.ShowImageMargin = False
        Me.ContextMenu1.Size = New System.Drawing.Size(36, 4)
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
        'PopMenuConcesiones
        '
        Me.PopMenuConcesiones.Manager = Me.BarManager1
        Me.PopMenuConcesiones.Name = "PopMenuConcesiones"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnImprimir, Me.BarBtnAsignar, Me.BarMenuZonas, Me.BarMenuConcesiones, Me.BarMenuPv, Me.btnConcesionesPtes, Me.BarMenuUpload, Me.BarBtnBorrar, Me.BarMenuRegiones, Me.BarMenuDownload, Me.BarBtnInsertarZona, Me.BarBtnEditarZona, Me.BarBtnBorrarZona, Me.BarBtnInsertarConcesion, Me.BarBtnEditarConcesion, Me.BarBtnBorrarConcesion, Me.btnPVInsertar, Me.btnPVEditar, Me.btnPVBorrar, Me.BarBtnInsertarRegion, Me.BarBtnEditarRegion, Me.BarBtnBorrarRegion, Me.BarButtonItem1, Me.BarCheckPVSplit, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.chkSplitTerritorio, Me.btnSplitsTerritorio, Me.BarMenuPVAsig, Me.chkSplitTerritorioAsig, Me.btnSplitsTerritorioAsig, Me.chkSplitTerritorioAsign, Me.btnBorrarTerritorio, Me.BarMenuAMan, Me.BarBtnInsertarAM, Me.BarBtnEditarAM, Me.BarBtnBorrarAM})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 45
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemCheckEdit1})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnAsignar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBorrarTerritorio, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuAMan), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuZonas), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuConcesiones), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuPv), New DevExpress.XtraBars.LinkPersistInfo(Me.btnConcesionesPtes), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuRegiones), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuPVAsig), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuDownload, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuUpload), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnImprimir, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        Me.Bar2.Visible = False
        '
        'BarBtnAsignar
        '
        Me.BarBtnAsignar.Caption = "Asignar"
        Me.BarBtnAsignar.Id = 4
        Me.BarBtnAsignar.ImageOptions.ImageIndex = 7
        Me.BarBtnAsignar.Name = "BarBtnAsignar"
        Me.BarBtnAsignar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnBorrarTerritorio
        '
        Me.btnBorrarTerritorio.Caption = "Borrar territorio"
        Me.btnBorrarTerritorio.Id = 40
        Me.btnBorrarTerritorio.ImageOptions.Image = CType(resources.GetObject("btnBorrarTerritorio.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBorrarTerritorio.Name = "btnBorrarTerritorio"
        ToolTipTitleItem1.Text = "Borrar Territorio y asignarlo a Territorio sin asignar."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        Me.btnBorrarTerritorio.SuperTip = SuperToolTip1
        '
        'BarMenuAMan
        '
        Me.BarMenuAMan.Caption = "Ar.Manager"
        Me.BarMenuAMan.Id = 41
        Me.BarMenuAMan.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarAM), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarAM), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarAM)})
        Me.BarMenuAMan.Name = "BarMenuAMan"
        '
        'BarBtnInsertarAM
        '
        Me.BarBtnInsertarAM.Caption = "Insertar"
        Me.BarBtnInsertarAM.Id = 42
        Me.BarBtnInsertarAM.Name = "BarBtnInsertarAM"
        '
        'BarBtnEditarAM
        '
        Me.BarBtnEditarAM.Caption = "Editar"
        Me.BarBtnEditarAM.Id = 43
        Me.BarBtnEditarAM.Name = "BarBtnEditarAM"
        '
        'BarBtnBorrarAM
        '
        Me.BarBtnBorrarAM.Caption = "Borrar"
        Me.BarBtnBorrarAM.Id = 44
        Me.BarBtnBorrarAM.Name = "BarBtnBorrarAM"
        '
        'BarMenuZonas
        '
        Me.BarMenuZonas.Caption = "Zonas"
        Me.BarMenuZonas.Id = 7
        Me.BarMenuZonas.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarZona), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarZona), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarZona)})
        Me.BarMenuZonas.Name = "BarMenuZonas"
        '
        'BarBtnInsertarZona
        '
        Me.BarBtnInsertarZona.Caption = "Insertar"
        Me.BarBtnInsertarZona.Id = 17
        Me.BarBtnInsertarZona.Name = "BarBtnInsertarZona"
        '
        'BarBtnEditarZona
        '
        Me.BarBtnEditarZona.Caption = "Editar"
        Me.BarBtnEditarZona.Id = 18
        Me.BarBtnEditarZona.Name = "BarBtnEditarZona"
        '
        'BarBtnBorrarZona
        '
        Me.BarBtnBorrarZona.Caption = "Borrar"
        Me.BarBtnBorrarZona.Id = 19
        Me.BarBtnBorrarZona.Name = "BarBtnBorrarZona"
        '
        'BarMenuConcesiones
        '
        Me.BarMenuConcesiones.Caption = "Concesiones"
        Me.BarMenuConcesiones.Id = 8
        Me.BarMenuConcesiones.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarConcesion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarConcesion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarConcesion)})
        Me.BarMenuConcesiones.Name = "BarMenuConcesiones"
        '
        'BarBtnInsertarConcesion
        '
        Me.BarBtnInsertarConcesion.Caption = "Insertar"
        Me.BarBtnInsertarConcesion.Id = 20
        Me.BarBtnInsertarConcesion.Name = "BarBtnInsertarConcesion"
        '
        'BarBtnEditarConcesion
        '
        Me.BarBtnEditarConcesion.Caption = "Editar"
        Me.BarBtnEditarConcesion.Id = 21
        Me.BarBtnEditarConcesion.Name = "BarBtnEditarConcesion"
        '
        'BarBtnBorrarConcesion
        '
        Me.BarBtnBorrarConcesion.Caption = "Borrar"
        Me.BarBtnBorrarConcesion.Id = 22
        Me.BarBtnBorrarConcesion.Name = "BarBtnBorrarConcesion"
        '
        'BarMenuPv
        '
        Me.BarMenuPv.Caption = "Pts. de Venta"
        Me.BarMenuPv.Id = 9
        Me.BarMenuPv.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnPVInsertar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPVBorrar), New DevExpress.XtraBars.LinkPersistInfo(Me.chkSplitTerritorio), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplitsTerritorio, True)})
        Me.BarMenuPv.Name = "BarMenuPv"
        '
        'btnPVInsertar
        '
        Me.btnPVInsertar.Caption = "Insertar"
        Me.btnPVInsertar.Id = 23
        Me.btnPVInsertar.Name = "btnPVInsertar"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Editar"
        Me.BarButtonItem4.Id = 33
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'btnPVBorrar
        '
        Me.btnPVBorrar.Caption = "Borrar"
        Me.btnPVBorrar.Id = 25
        Me.btnPVBorrar.Name = "btnPVBorrar"
        '
        'chkSplitTerritorio
        '
        Me.chkSplitTerritorio.Caption = "Mostrar Split"
        Me.chkSplitTerritorio.Id = 34
        Me.chkSplitTerritorio.Name = "chkSplitTerritorio"
        Me.chkSplitTerritorio.Tag = "Mostrar Split"
        '
        'btnSplitsTerritorio
        '
        Me.btnSplitsTerritorio.Caption = "Splits de territorio"
        Me.btnSplitsTerritorio.Id = 35
        Me.btnSplitsTerritorio.Name = "btnSplitsTerritorio"
        '
        'btnConcesionesPtes
        '
        Me.btnConcesionesPtes.Caption = "C y Pv"
        Me.btnConcesionesPtes.Id = 11
        Me.btnConcesionesPtes.ImageOptions.Image = CType(resources.GetObject("btnConcesionesPtes.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConcesionesPtes.Name = "btnConcesionesPtes"
        ToolTipTitleItem2.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipTitleItem2.Appearance.Options.UseImage = True
        ToolTipTitleItem2.Text = "Pendientes"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "      Concesiones y/o Puntos de Venta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pendientes de geocodificar."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem1)
        Me.btnConcesionesPtes.SuperTip = SuperToolTip2
        '
        'BarMenuRegiones
        '
        Me.BarMenuRegiones.Caption = "Regiones"
        Me.BarMenuRegiones.Id = 15
        Me.BarMenuRegiones.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnInsertarRegion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnEditarRegion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnBorrarRegion)})
        Me.BarMenuRegiones.Name = "BarMenuRegiones"
        '
        'BarBtnInsertarRegion
        '
        Me.BarBtnInsertarRegion.Caption = "Insertar"
        Me.BarBtnInsertarRegion.Id = 26
        Me.BarBtnInsertarRegion.Name = "BarBtnInsertarRegion"
        '
        'BarBtnEditarRegion
        '
        Me.BarBtnEditarRegion.Caption = "Editar"
        Me.BarBtnEditarRegion.Id = 27
        Me.BarBtnEditarRegion.Name = "BarBtnEditarRegion"
        '
        'BarBtnBorrarRegion
        '
        Me.BarBtnBorrarRegion.Caption = "Borrar"
        Me.BarBtnBorrarRegion.Id = 28
        Me.BarBtnBorrarRegion.Name = "BarBtnBorrarRegion"
        '
        'BarMenuPVAsig
        '
        Me.BarMenuPVAsig.Caption = "Puntos de Venta"
        Me.BarMenuPVAsig.Id = 36
        Me.BarMenuPVAsig.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.chkSplitTerritorioAsign, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplitsTerritorioAsig, True)})
        Me.BarMenuPVAsig.Name = "BarMenuPVAsig"
        '
        'chkSplitTerritorioAsign
        '
        Me.chkSplitTerritorioAsign.Caption = "Mostrar split"
        Me.chkSplitTerritorioAsign.Id = 39
        Me.chkSplitTerritorioAsign.Name = "chkSplitTerritorioAsign"
        Me.chkSplitTerritorioAsign.Tag = "Mostrar Split"
        '
        'btnSplitsTerritorioAsig
        '
        Me.btnSplitsTerritorioAsig.Caption = "Splits de territorio"
        Me.btnSplitsTerritorioAsig.Id = 38
        Me.btnSplitsTerritorioAsig.Name = "btnSplitsTerritorioAsig"
        '
        'BarMenuDownload
        '
        Me.BarMenuDownload.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarMenuDownload.Caption = "Mantener"
        Me.BarMenuDownload.Id = 16
        Me.BarMenuDownload.ImageOptions.ImageIndex = 0
        Me.BarMenuDownload.Name = "BarMenuDownload"
        Me.BarMenuDownload.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarMenuUpload
        '
        Me.BarMenuUpload.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarMenuUpload.Caption = "Publicar"
        Me.BarMenuUpload.Id = 13
        Me.BarMenuUpload.ImageOptions.ImageIndex = 1
        Me.BarMenuUpload.Name = "BarMenuUpload"
        Me.BarMenuUpload.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarBtnBorrar
        '
        Me.BarBtnBorrar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnBorrar.Caption = "Borrar"
        Me.BarBtnBorrar.Id = 14
        Me.BarBtnBorrar.ImageOptions.ImageIndex = 5
        Me.BarBtnBorrar.Name = "BarBtnBorrar"
        Me.BarBtnBorrar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarBtnImprimir
        '
        Me.BarBtnImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnImprimir.Id = 0
        Me.BarBtnImprimir.ImageOptions.ImageIndex = 3
        Me.BarBtnImprimir.Name = "BarBtnImprimir"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(913, 34)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 836)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(913, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 34)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 802)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(913, 34)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 802)
        '
        'btnPVEditar
        '
        Me.btnPVEditar.Caption = "Editar"
        Me.btnPVEditar.Id = 24
        Me.btnPVEditar.Name = "btnPVEditar"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Mostrar Split Territorio"
        Me.BarButtonItem1.Id = 29
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarCheckPVSplit
        '
        Me.BarCheckPVSplit.Caption = "Mostrar Splits"
        Me.BarCheckPVSplit.Id = 30
        Me.BarCheckPVSplit.Name = "BarCheckPVSplit"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Editar"
        Me.BarButtonItem2.Id = 31
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Editar"
        Me.BarButtonItem3.Id = 32
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'chkSplitTerritorioAsig
        '
        Me.chkSplitTerritorioAsig.Caption = "Mostrar Split"
        Me.chkSplitTerritorioAsig.Id = 37
        Me.chkSplitTerritorioAsig.Name = "chkSplitTerritorioAsig"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'Dev_Mapa
        '
        Me.Dev_Mapa.Controls.Add(Me.pnlMapas)
        Me.Dev_Mapa.Name = "Dev_Mapa"
        Me.Dev_Mapa.Size = New System.Drawing.Size(901, 733)
        Me.Dev_Mapa.Text = "Mapa de asignación"
        '
        'pnlMapas
        '
        Me.pnlMapas.Controls.Add(Me.FrmMapaSeleccion1)
        Me.pnlMapas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMapas.Location = New System.Drawing.Point(0, 0)
        Me.pnlMapas.Name = "pnlMapas"
        Me.pnlMapas.Size = New System.Drawing.Size(901, 733)
        Me.pnlMapas.TabIndex = 0
        '
        'FrmMapaSeleccion1
        '
        Me.FrmMapaSeleccion1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmMapaSeleccion1.Location = New System.Drawing.Point(2, 2)
        Me.FrmMapaSeleccion1.Name = "FrmMapaSeleccion1"
        Me.FrmMapaSeleccion1.Size = New System.Drawing.Size(897, 729)
        Me.FrmMapaSeleccion1.TabIndex = 0
        '
        'Dev_Asignacion
        '
        Me.Dev_Asignacion.Controls.Add(Me.pnlAsignacion)
        Me.Dev_Asignacion.Name = "Dev_Asignacion"
        Me.Dev_Asignacion.Size = New System.Drawing.Size(901, 733)
        Me.Dev_Asignacion.Text = "Tabla de asignación"
        '
        'pnlAsignacion
        '
        Me.pnlAsignacion.Controls.Add(Me.grdAsignacion)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigFiltro)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigCPs)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigMunicipios)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigProvincias)
        Me.pnlAsignacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAsignacion.Location = New System.Drawing.Point(0, 0)
        Me.pnlAsignacion.Name = "pnlAsignacion"
        Me.pnlAsignacion.Size = New System.Drawing.Size(901, 733)
        Me.pnlAsignacion.TabIndex = 0
        '
        'grdAsignacion
        '
        Me.grdAsignacion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAsignacion.Location = New System.Drawing.Point(216, 2)
        Me.grdAsignacion.MainView = Me.gvAsignacion
        Me.grdAsignacion.Name = "grdAsignacion"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
End Namespace
