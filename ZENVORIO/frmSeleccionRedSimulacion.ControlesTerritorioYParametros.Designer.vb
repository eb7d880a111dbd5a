Partial Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cmbRedes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents labelRedActual As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_TabControl As DevExpress.XtraTab.XtraTabControl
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
    Friend WithEvents cmbRedesNum As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents labelDistancia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDistancia As DevExpress.XtraEditors.TextEdit
    Friend WithEvents labelDistanciaExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelUmbral As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUmbralVentas As DevExpress.XtraEditors.TextEdit
    Friend WithEvents labelUmbralExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelEficiencia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelEficienciaExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEficiencia As DevExpress.XtraEditors.TextEdit
    Friend WithEvents groupParametros As DevExpress.XtraEditors.GroupControl
    Friend WithEvents groupVariacion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents labelPorcentajeVolumenExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPorcentajeVolumenMercado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkPorcentajeVolumen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents labelVariacionVolumenExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVolumenMercado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkVolumenMercado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents labelVentasMarcaExplicacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVentasMercado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkVentasMarca As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMarketShareExplicacion As DevExpress.XtraEditors.LabelControl
End Class
