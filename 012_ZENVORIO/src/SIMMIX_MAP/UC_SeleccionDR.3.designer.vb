Namespace SIMMIX_MAP
Partial Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

End Class
End Namespace
