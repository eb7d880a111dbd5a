Imports DevExpress.XtraEditors
Namespace SIMMIX_MAP
Partial Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl


    Public WithEvents Dev_LstZonas As DevExpress.XtraEditors.ListBoxControl

End Class
End Namespace
