Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PopMenuConcesiones As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents Dev_DockTab As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_Mantenimiento As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlMantenimiento As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_Concesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnMantConcesGuardarSinMapa As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl13 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesFax As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl12 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesTelefono As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl11 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesMail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl10 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesContacto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesDireccion As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantConcesCP As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl7 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantConcesLocalidad As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantConcesProvincia As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbConcesionCon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMantConcesAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantConcesCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl6 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesZona As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbConcesionZona As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GC_Exp_Imp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnMantExpImpBuscar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantExpImpCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantExpImpImportar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantExpImpExportar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Pb As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Dev_Cont3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantExpImpRuta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb2Ruta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_Asignacion As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlAsignacion As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GCAsigFiltro As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAsigFiltro As DevExpress.XtraEditors.TextEdit
End Class
End Namespace
