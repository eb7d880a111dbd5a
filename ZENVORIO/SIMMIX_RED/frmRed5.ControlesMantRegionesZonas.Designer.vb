Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnMantPVCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl24 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GC_Regiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCMantRegProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantRegProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnMantRegAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantRegCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantRegNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantRegN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl25 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVZona As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbPVZona As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GC_Zonas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnMantZonaAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantZonaCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Cont2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantZonaNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb1Nombre As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_Cont1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantZonaN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbZonaZona As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarMenuRegiones As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarMenuDownload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPVInsertar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPVBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPVEditar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckPVSplit As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkSplitTerritorio As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents GroupControl26 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantConcesCod As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbConcesionCodCon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl27 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVCod As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbPVCodPv As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSplitsTerritorio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuPVAsig As DevExpress.XtraBars.BarSubItem
    Friend WithEvents chkSplitTerritorioAsig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSplitsTerritorioAsig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkSplitTerritorioAsign As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents grdMantenimiento As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMantenimiento As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdAsignacion As DevExpress.XtraGrid.GridControl
End Class
End Namespace
