Imports DevExpress.XtraEditors
Partial Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    '****************
    'ICONOS Grupo de Selección Datos 
    '****************

    Friend WithEvents GrpVersion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstVersion As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpPromocion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPromocion As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpPrecio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPrecio As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpPeso As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPeso As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpCambio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCambio As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpCV As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCV As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpNumCil As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstNumCil As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpCC As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCC As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpFuel As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstFuel As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpTraccion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstTraccion As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpNPtas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstNPtas As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpModelYear As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstModelYear As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents Dev_txtFiltro As TextEdit
    Friend WithEvents Dev_lblFiltro As DevExpress.XtraEditors.LabelControl

    '****************
    'ZONAS Grupo de Selección Datos 
    '****************

    Friend WithEvents GrpCP As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCP As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpMunicipio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstMunicipio As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpProvincia As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstProvincia As DevExpress.XtraEditors.ListBoxControl

    Friend WithEvents GrpZonas As DevExpress.XtraEditors.GroupControl

End Class
