Partial Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Image32 As ImageList
    Friend WithEvents Image48 As ImageList
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents BgW As System.ComponentModel.BackgroundWorker
    Friend WithEvents ImageCons As ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarMenuSeleccionTiempo As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarBtnLimpiar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnMapaIndices As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlSeleccion As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Dev_TabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_TabProducto As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Dev_TabTerritorio As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Dev_TabCanales As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GrpSegCC As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSegCC As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpMercado As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstMercado As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpLicencias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstLicencias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpModelo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstModelo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpMarca As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstMarca As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSubSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSubSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpEmisiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstEmisiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSerieAño As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSerieAño As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSerieMes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSerieMes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpBodytype As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstBodyType As DevExpress.XtraEditors.ListBoxControl
End Class
