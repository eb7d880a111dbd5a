<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnCancelarEI As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents BtnImpSeg As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents BtnBusSeg As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents BtnExpSeg As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Dev_DockTab As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_Mantenimiento As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Dev_Asignacion As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarBtnInsertarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarRegion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarZona As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarImgDownUp As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarBtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents pnlMantenimiento As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAsignacion As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grdMantenimiento As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMantenimiento As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnMantRegAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMantRegCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantRegNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMantRegN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GCMantRegProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantRegProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents grdAsignacion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAsignacion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GCAsigFiltro As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAsigFiltro As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAsigFiltrar As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GCAsigCPs As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigCPs As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigMunicipios As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigMunicipios As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstAsigProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarMenuSeleccion As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents lblNombreEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarBtnCrearNueva As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnModActual As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarChkMerge As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarChkMostrarIds As DevExpress.XtraBars.BarEditItem
    Friend WithEvents chkMostrarIs As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Dev_DockTab2 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMantAM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantAM As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantpv As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantPV As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantZonas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMantProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCMantRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMantRegiones As DevExpress.XtraEditors.ListBoxControl
End Class
