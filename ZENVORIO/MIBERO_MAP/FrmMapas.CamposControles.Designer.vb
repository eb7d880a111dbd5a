Namespace MIBERO_MAP
Partial Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnAbrir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrabar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLeyenda As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPlanearRuta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBuscarLugaresCercanos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMostrarOcultarIndicaciones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportarExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPushPin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPushPinCompetencia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Image24 As System.Windows.Forms.ImageList
    Friend WithEvents grpMapa As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GbRed As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbSender As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbSenderOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents TimerAct As System.Windows.Forms.Timer
    Friend WithEvents bntLider As DevExpress.XtraEditors.CheckButton
    Friend WithEvents btnDato As DevExpress.XtraEditors.CheckButton
    Friend WithEvents tnpMenu As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavTramos As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavOpc As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents OpcLeyenda As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcPlanear As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcBuscar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcExcel As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents pcFiltros As DevExpress.XtraEditors.PanelControl
    Friend WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents btnPrintMapa As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents UC_SeleccionDR1 As UC_SeleccionDR
    Friend WithEvents UC_PushPin1 As UC_PushPin
    Friend WithEvents TileNavPin As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPushPin As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockMapa As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents DocumentGroup1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents Document1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents TileNavTerritorios As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents territorioBing As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioCPs As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioZonas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
End Class
End Namespace
