Partial Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BtnAbrir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnRotate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnCollapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnOrdenarAbajo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnOrdenDer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnQuitarOrden As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExcel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnExportXls As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportXlsSinFormato As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportXlsMultiple As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtnGraphics As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnLines As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnBars As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnBubbles As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnRadio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnVolume As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnPies As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnEmail As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnEmailCube As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnEmailExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnTheme As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ThDevStyle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThCaramel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThOffice2013 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Lilian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThDevStyleDark As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThiMaginary As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThBlack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ThBlue As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportHtml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FaTabStripItem1 As FarsiLibrary.Win.FATabStripItem
    Friend WithEvents BtnExportXlsx As DevExpress.XtraBars.BarButtonItem

End Class
