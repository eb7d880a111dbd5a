Namespace SIMMIX_MAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
            If Not Tab Is Nothing Then
                Tab.Dispose()
                Tab = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlSeleccion As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TileNavSeleccionDR As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_LstAñoHasta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstMesHasta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_LstAñoDesde As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_LstMesDesde As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_TabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_TabProducto As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GrpPMA As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPMA As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpBatalla As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstBatalla As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpAcabados As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstAcabados As DevExpress.XtraEditors.ListBoxControl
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
    Friend WithEvents GrpAM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstAM As DevExpress.XtraEditors.ListBoxControl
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
    Friend WithEvents GrpRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstRegiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_TabCanales As DevExpress.XtraTab.XtraTabPage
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
    Friend WithEvents GrpRenting As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstRenting As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnCerrar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavMapa As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents NavDatos As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavGenerar As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents MapaMatr As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DetalleRegiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DetalleConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DetallePDeVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents pcDatos As DevExpress.XtraEditors.PanelControl
    Friend WithEvents UC_SelectorDatosMapa1 As UC_SelectorDatosMapa
    Friend WithEvents NavInicializar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents Detallezonas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents MapaCuotas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DetalleProvincias As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DetalleCodPost As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents catBtnSeleccionRed As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnTileItem As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnTileSubItem As DevExpress.XtraBars.Navigation.TileNavSubItem
End Class
End Namespace
