Namespace SIMMIX_SEG
Partial Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ContextMenu1 As ContextMenuStrip
    Friend WithEvents BgW As System.ComponentModel.BackgroundWorker
    Friend WithEvents Dev_DockTab As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_TabCliente As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Dev_TabSegmentacion As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMercado As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMercado As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GCSubSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstSubSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GCAsigModelo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigModelo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigMarca As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigMarca As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigSubsegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigSubsegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigMercado As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigMercado As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents rgSeg As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Dev_lstAsigEmisiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigSerieAnio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigSerieMes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigVersion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigPromocion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigPrecio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigPeso As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigCambio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigCv As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigNumCil As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigCC As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigFuel As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigTraccion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigNPtas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigBodytype As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_lstAsigModelYear As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
