Namespace SIMMIX_SEG
Partial Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents GCAsigCambio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigEmisiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigAñoSerie As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigMesSerie As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigVersion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigPromocion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigPrecio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigPeso As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigCV As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigNumCil As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigCC As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigFuel As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigTraccion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigNPtas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigBodytype As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCAsigModelYear As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_Gb1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_Cont1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lblGb1Num As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_BtnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_BtnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Cont2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_TxtNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb1Nombre As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_TxtN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_Gb2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_Pb As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Dev_BtnImpSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_BtnBusSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnCancelarEI As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Cont3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_txtRuta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb2Ruta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_btnExpSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarBtnDownload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnUpload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BarImgSegmentacion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarMenuSegmentos As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarMenuSubsegmentos As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarSeg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarSeg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarSeg As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
