Partial Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Dev_LstVersion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpPromocion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPromocion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpPrecio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPrecio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpPeso As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPeso As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpCambio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCambio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpNumCil As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstNumCil As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpCV As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCV As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpCC As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCC As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpFuel As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstFuel As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpTraccion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstTraccion As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpNPtas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstNPtas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpBodytype As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstBodyType As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpModelYear As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstModelYear As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpEmisiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstEmisiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSerieAño As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSerieAño As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSerieMes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSerieMes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpModelo As DevExpress.XtraEditors.GroupControl
End Class
