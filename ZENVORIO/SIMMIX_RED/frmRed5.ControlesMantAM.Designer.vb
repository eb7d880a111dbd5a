Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents gvAsignacion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnBorrarTerritorio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MyAlert As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents Imagenes32 As System.Windows.Forms.ImageList
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents GroupControl28 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents checkOpenPoint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_DockTab2 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMantAM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantAM As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantpv As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantPV As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantZonas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMantProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantRegiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents BarMenuAMan As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarBtnInsertarAM As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarAM As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarAM As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents GC_AM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnMantAMAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantAMCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl30 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantAMNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl31 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantAMN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbAMAM As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl29 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantZonaAM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbZonaAM As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl33 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesAM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbConcesionAM As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl32 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVAM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbPVAM As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents navAsignar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navImprimir As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navPublicar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents tilenavTerritorio As DevExpress.XtraBars.Navigation.TileNavCategory
End Class
End Namespace
