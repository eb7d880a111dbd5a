Partial Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Dev_LstModelo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSegCC As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSegCC As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpMarca As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnMarcasFavoritas As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_LstMarca As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpMercado As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstMercado As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSubSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSubSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpLicencias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstLicencias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_TabTerritorio As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GrpConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents grpPtosVenta As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPtosVenta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_txtFiltro As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblFiltro As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GrpCP As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCP As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpMunicipio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstMunicipio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpProvincia As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstProvincia As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpZonas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstRegiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents BarBtnLimpiar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuSeleccionTiempo As DevExpress.XtraBars.BarSubItem
End Class
