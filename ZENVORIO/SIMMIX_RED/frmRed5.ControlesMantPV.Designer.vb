Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblAsigFiltrar As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GCAsigCPs As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigCPs As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigMunicipios As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigMunicipios As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_Mapa As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlMapas As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarBtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lblDatoLastMod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLastMod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDatoFechaDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFechaDescarga As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNombreEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkUnirFilas As System.Windows.Forms.CheckBox
    Friend WithEvents chkMostrarID As System.Windows.Forms.CheckBox
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarBtnAsignar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuZonas As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarMenuConcesiones As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarMenuPv As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnConcesionesPtes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuUpload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GC_PV As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl14 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbPVPV As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMantPVGuardarSinMapa As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl15 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVFax As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl16 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVTel As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl17 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVMail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl18 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVContacto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl19 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVDireccion As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl20 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantPVCP As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl21 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantPVLocalidad As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl22 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbMantPVProvincia As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl23 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantPVConcesN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbPVCon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMantPVAceptar As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
