Partial Class frmInformesDev

    Inherits DevExpress.XtraEditors.XtraForm


    Friend WithEvents BtnExportPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportTxt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportMht As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportRtf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportImagen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportCsv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportXlsxSinFormato As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportXlsxMultiple As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnOtherFormats As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarBtnTopNvalues As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnPiePagina As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCorreo As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMostrarPercentBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnTotals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageMedidaCubo As System.Windows.Forms.ImageList
    Friend WithEvents ChkGraphics As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ChkSelection As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkPoints As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkSeries As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LblChartType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbChart As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents XtraTab As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents chkNativeMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarBtnListaCampos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkMostrarValoresPorc As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkNombreColumnas As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkExportInformacionCubo As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BtnExportXlsSoloValoresConFormato As DevExpress.XtraBars.BarStaticItem
End Class
