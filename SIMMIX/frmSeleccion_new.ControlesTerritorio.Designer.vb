Partial Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Dev_LstZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstRegiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpServicio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstServicio As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpActividad As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstActividad As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpTipoMatricula As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstTipoMatricula As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpSubCanales As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstSubCanales As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpCanales As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstCanales As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstMesHasta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstAñoHasta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstMesDesde As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstAñoDesde As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnMarcasFavoritas As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarMesCerrado As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarAñoCerrado As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarAñoMovil As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarMesCurso As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarAñoCurso As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarTotalProducto As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarTotalTerritorio As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarBtnInf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnCadena As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuConsultas As DevExpress.XtraBars.BarSubItem
    Friend WithEvents GrpImpExpConsultas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnImportar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtRuta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRutaFichero As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnExportar As DevExpress.XtraEditors.SimpleButton
End Class
