Partial Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRed_Usuario))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem16 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem17 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancelarEI = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnImpSeg = New Nevron.UI.WinForm.Controls.NButton()
        Me.BtnBusSeg = New Nevron.UI.WinForm.Controls.NButton()
        Me.NEntryContainer8 = New Nevron.UI.WinForm.Controls.NEntryContainer()
        Me.NTextBox1 = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.BtnExpSeg = New Nevron.UI.WinForm.Controls.NButton()
        Me.Dev_DockTab = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_Mantenimiento = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlMantenimiento = New DevExpress.XtraEditors.PanelControl()
        Me.Dev_DockTab2 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.GCMantAM = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantAM = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantpv = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantPV = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantZonas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.GCMantProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantRegiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMantRegiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.grdMantenimiento = New DevExpress.XtraGrid.GridControl()
        Me.gvMantenimiento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Dev_Asignacion = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAsignacion = New DevExpress.XtraEditors.PanelControl()
        Me.grdAsignacion = New DevExpress.XtraGrid.GridControl()
        Me.gvAsignacion = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCAsigFiltro = New DevExpress.XtraEditors.GroupControl()
        Me.txtAsigFiltro = New DevExpress.XtraEditors.TextEdit()
        Me.lblAsigFiltrar = New DevExpress.XtraEditors.LabelControl()
        Me.GCAsigCPs = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigCPs = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigMunicipios = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigMunicipios = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstAsigProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMantRegProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.btnMantRegAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMantRegCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantRegNombre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.txtMantRegN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarImgDownUp = New DevExpress.XtraBars.BarStaticItem()
        Me.BarMenuSeleccion = New DevExpress.XtraBars.BarSubItem()
        Me.BarChkMerge = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarChkMostrarIds = New DevExpress.XtraBars.BarEditItem()
        Me.chkMostrarIs = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarBtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarBtnInsertarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarBtnCrearNueva = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnModActual = New DevExpress.XtraBars.BarButtonItem()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.lblEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.lblNombreEmpresa = New DevExpress.XtraEditors.LabelControl()
        CType(Me.NEntryContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NEntryContainer8.SuspendLayout()
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab.SuspendLayout()
        Me.Dev_Mantenimiento.SuspendLayout()
        CType(Me.pnlMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMantenimiento.SuspendLayout()
        CType(Me.Dev_DockTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab2.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.GCMantAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantAM.SuspendLayout()
        CType(Me.Dev_lstMantAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantpv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantpv.SuspendLayout()
        CType(Me.Dev_lstMantPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantConcesiones.SuspendLayout()
        CType(Me.Dev_lstMantConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantZonas.SuspendLayout()
        CType(Me.Dev_lstMantZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.GCMantProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantProvincias.SuspendLayout()
        CType(Me.Dev_lstMantProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMantRegiones.SuspendLayout()
        CType(Me.Dev_lstMantRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMantenimiento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Asignacion.SuspendLayout()
        CType(Me.pnlAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAsignacion.SuspendLayout()
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigFiltro.SuspendLayout()
        CType(Me.txtAsigFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigCPs.SuspendLayout()
        CType(Me.Dev_lstAsigCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigMunicipios.SuspendLayout()
        CType(Me.Dev_lstAsigMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigProvincias.SuspendLayout()
        CType(Me.Dev_lstAsigProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMantRegProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtMantRegNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txtMantRegN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMostrarIs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.ShowImageMargin = False
        Me.ContextMenu1.Size = New System.Drawing.Size(36, 4)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Excel-48x48.png")
        Me.ImageList1.Images.SetKeyName(1, "file-open-48x48.png")
        Me.ImageList1.Images.SetKeyName(2, "file-save-48x48.png")
        Me.ImageList1.Images.SetKeyName(3, "print-manager-48x48.png")
        Me.ImageList1.Images.SetKeyName(4, "Misc-Map-2-48x48.png")
        Me.ImageList1.Images.SetKeyName(5, "System-Internet-Search-48x48.png")
        Me.ImageList1.Images.SetKeyName(6, "Windows-View-Detail-48x48.png")
        Me.ImageList1.Images.SetKeyName(7, "new.ico")
        Me.ImageList1.Images.SetKeyName(8, "pushpin40x40.png")
        Me.ImageList1.Images.SetKeyName(9, "globe-compass-silver-48x48.png")
        Me.ImageList1.Images.SetKeyName(10, "globe-sextant-48x48.png")
        '
        'btnCancelarEI
        '
        Me.btnCancelarEI.Location = New System.Drawing.Point(25, 113)
        Me.btnCancelarEI.Name = "btnCancelarEI"
        Me.btnCancelarEI.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.btnCancelarEI.Size = New System.Drawing.Size(103, 24)
        Me.btnCancelarEI.TabIndex = 10
        Me.btnCancelarEI.Text = "Cancelar"
        Me.btnCancelarEI.UseVisualStyleBackColor = False
        '
        'BtnImpSeg
        '
        Me.BtnImpSeg.Location = New System.Drawing.Point(295, 113)
        Me.BtnImpSeg.Name = "BtnImpSeg"
        Me.BtnImpSeg.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.BtnImpSeg.Size = New System.Drawing.Size(103, 24)
        Me.BtnImpSeg.TabIndex = 9
        Me.BtnImpSeg.Text = "Importar"
        Me.BtnImpSeg.UseVisualStyleBackColor = False
        '
        'BtnBusSeg
        '
        Me.BtnBusSeg.Location = New System.Drawing.Point(186, 113)
        Me.BtnBusSeg.Name = "BtnBusSeg"
        Me.BtnBusSeg.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.BtnBusSeg.Size = New System.Drawing.Size(103, 24)
        Me.BtnBusSeg.TabIndex = 8
        Me.BtnBusSeg.Text = "Buscar fichero"
        Me.BtnBusSeg.UseVisualStyleBackColor = False
        '
        'NEntryContainer8
        '
        Me.NEntryContainer8.ClientPadding = New Nevron.UI.NPadding(1, 1, 1, 1)
        Me.NEntryContainer8.EntryControl = Me.NTextBox1
        Me.NEntryContainer8.LabelSize = New System.Drawing.Size(70, 0)
        Me.NEntryContainer8.Location = New System.Drawing.Point(18, 40)
        Me.NEntryContainer8.Name = "NEntryContainer8"
        Me.NEntryContainer8.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.NEntryContainer8.Size = New System.Drawing.Size(392, 54)
        Me.NEntryContainer8.StrokeInfo.Rounding = 5
        Me.NEntryContainer8.TabIndex = 3
        Me.NEntryContainer8.Text = "Ruta del fichero:"
        '
        'NTextBox1
        '
        Me.NTextBox1.Border.Style = Nevron.UI.BorderStyle3D.None
        Me.NTextBox1.Location = New System.Drawing.Point(83, 7)
        Me.NTextBox1.Multiline = True
        Me.NTextBox1.Name = "NTextBox1"
        Me.NTextBox1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.NTextBox1.Size = New System.Drawing.Size(297, 35)
        Me.NTextBox1.TabIndex = 3
        '
        'BtnExpSeg
        '
        Me.BtnExpSeg.Location = New System.Drawing.Point(295, 113)
        Me.BtnExpSeg.Name = "BtnExpSeg"
        Me.BtnExpSeg.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Green
        Me.BtnExpSeg.Size = New System.Drawing.Size(103, 24)
        Me.BtnExpSeg.TabIndex = 7
        Me.BtnExpSeg.Text = "Exportar"
        Me.BtnExpSeg.UseVisualStyleBackColor = False
        '
        'Dev_DockTab
        '
        Me.Dev_DockTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Dev_DockTab.Location = New System.Drawing.Point(7, 90)
        Me.Dev_DockTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_DockTab.Name = "Dev_DockTab"
        Me.Dev_DockTab.SelectedTabPage = Me.Dev_Mantenimiento
        Me.Dev_DockTab.Size = New System.Drawing.Size(1055, 754)
        Me.Dev_DockTab.TabIndex = 87
        Me.Dev_DockTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_Mantenimiento, Me.Dev_Asignacion})
        '
        'Dev_Mantenimiento
        '
        Me.Dev_Mantenimiento.Controls.Add(Me.pnlMantenimiento)
        Me.Dev_Mantenimiento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Mantenimiento.Name = "Dev_Mantenimiento"
        Me.Dev_Mantenimiento.Size = New System.Drawing.Size(1053, 724)
        Me.Dev_Mantenimiento.Text = "Mapa de Red"
        '
        'pnlMantenimiento
        '
        Me.pnlMantenimiento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMantenimiento.Controls.Add(Me.Dev_DockTab2)
        Me.pnlMantenimiento.Controls.Add(Me.grdMantenimiento)
        Me.pnlMantenimiento.Location = New System.Drawing.Point(0, 0)
        Me.pnlMantenimiento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlMantenimiento.Name = "pnlMantenimiento"
        Me.pnlMantenimiento.Size = New System.Drawing.Size(1313, 905)
        Me.pnlMantenimiento.TabIndex = 0
        '
        'Dev_DockTab2
        '
        Me.Dev_DockTab2.Location = New System.Drawing.Point(6, 10)
        Me.Dev_DockTab2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_DockTab2.Name = "Dev_DockTab2"
        Me.Dev_DockTab2.SelectedTabPage = Me.XtraTabPage1
        Me.Dev_DockTab2.Size = New System.Drawing.Size(241, 710)
        Me.Dev_DockTab2.TabIndex = 136
        Me.Dev_DockTab2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.GCMantAM)
        Me.XtraTabPage1.Controls.Add(Me.GCMantpv)
        Me.XtraTabPage1.Controls.Add(Me.GCMantConcesiones)
        Me.XtraTabPage1.Controls.Add(Me.GCMantZonas)
        Me.XtraTabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(239, 680)
        Me.XtraTabPage1.Text = "Red"
        '
        'GCMantAM
        '
        Me.GCMantAM.Controls.Add(Me.Dev_lstMantAM)
        Me.GCMantAM.Location = New System.Drawing.Point(3, 3)
        Me.GCMantAM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantAM.Name = "GCMantAM"
        Me.GCMantAM.Size = New System.Drawing.Size(180, 115)
        Me.GCMantAM.TabIndex = 135
        Me.GCMantAM.Text = "Area Manager"
        '
        'Dev_lstMantAM
        '
        Me.Dev_lstMantAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantAM.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantAM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantAM.Name = "Dev_lstMantAM"
        Me.Dev_lstMantAM.Size = New System.Drawing.Size(220, 106)
        Me.Dev_lstMantAM.TabIndex = 0
        '
        'GCMantpv
        '
        Me.GCMantpv.Controls.Add(Me.Dev_lstMantPV)
        Me.GCMantpv.Location = New System.Drawing.Point(3, 393)
        Me.GCMantpv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantpv.Name = "GCMantpv"
        Me.GCMantpv.Size = New System.Drawing.Size(180, 144)
        Me.GCMantpv.TabIndex = 134
        Me.GCMantpv.Text = "Puntos de venta"
        '
        'Dev_lstMantPV
        '
        Me.Dev_lstMantPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantPV.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantPV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantPV.Name = "Dev_lstMantPV"
        Me.Dev_lstMantPV.Size = New System.Drawing.Size(220, 143)
        Me.Dev_lstMantPV.TabIndex = 1
        '
        'GCMantConcesiones
        '
        Me.GCMantConcesiones.Controls.Add(Me.Dev_lstMantConcesiones)
        Me.GCMantConcesiones.Location = New System.Drawing.Point(3, 241)
        Me.GCMantConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantConcesiones.Name = "GCMantConcesiones"
        Me.GCMantConcesiones.Size = New System.Drawing.Size(180, 150)
        Me.GCMantConcesiones.TabIndex = 133
        Me.GCMantConcesiones.Text = "Concesiones"
        '
        'Dev_lstMantConcesiones
        '
        Me.Dev_lstMantConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantConcesiones.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantConcesiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantConcesiones.Name = "Dev_lstMantConcesiones"
        Me.Dev_lstMantConcesiones.Size = New System.Drawing.Size(220, 150)
        Me.Dev_lstMantConcesiones.TabIndex = 1
        '
        'GCMantZonas
        '
        Me.GCMantZonas.Controls.Add(Me.Dev_lstMantZonas)
        Me.GCMantZonas.Location = New System.Drawing.Point(3, 124)
        Me.GCMantZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantZonas.Name = "GCMantZonas"
        Me.GCMantZonas.Size = New System.Drawing.Size(180, 115)
        Me.GCMantZonas.TabIndex = 132
        Me.GCMantZonas.Text = "Zonas"
        '
        'Dev_lstMantZonas
        '
        Me.Dev_lstMantZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantZonas.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantZonas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantZonas.Name = "Dev_lstMantZonas"
        Me.Dev_lstMantZonas.Size = New System.Drawing.Size(220, 106)
        Me.Dev_lstMantZonas.TabIndex = 0
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.GCMantProvincias)
        Me.XtraTabPage2.Controls.Add(Me.GCMantRegiones)
        Me.XtraTabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(239, 680)
        Me.XtraTabPage2.Text = "Región- Provincias"
        '
        'GCMantProvincias
        '
        Me.GCMantProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GCMantProvincias.Controls.Add(Me.Dev_lstMantProvincias)
        Me.GCMantProvincias.Location = New System.Drawing.Point(1, 254)
        Me.GCMantProvincias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantProvincias.Name = "GCMantProvincias"
        Me.GCMantProvincias.Size = New System.Drawing.Size(286, 585)
        Me.GCMantProvincias.TabIndex = 5
        Me.GCMantProvincias.Text = "Provincias"
        '
        'Dev_lstMantProvincias
        '
        Me.Dev_lstMantProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantProvincias.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantProvincias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantProvincias.Name = "Dev_lstMantProvincias"
        Me.Dev_lstMantProvincias.Size = New System.Drawing.Size(282, 555)
        Me.Dev_lstMantProvincias.TabIndex = 2
        '
        'GCMantRegiones
        '
        Me.GCMantRegiones.Controls.Add(Me.Dev_lstMantRegiones)
        Me.GCMantRegiones.Location = New System.Drawing.Point(2, 3)
        Me.GCMantRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMantRegiones.Name = "GCMantRegiones"
        Me.GCMantRegiones.Size = New System.Drawing.Size(183, 154)
        Me.GCMantRegiones.TabIndex = 4
        Me.GCMantRegiones.Text = "Regiones"
        '
        'Dev_lstMantRegiones
        '
        Me.Dev_lstMantRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantRegiones.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMantRegiones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMantRegiones.Name = "Dev_lstMantRegiones"
        Me.Dev_lstMantRegiones.Size = New System.Drawing.Size(224, 155)
        Me.Dev_lstMantRegiones.TabIndex = 2
        '
        'grdMantenimiento
        '
        Me.grdMantenimiento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMantenimiento.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdMantenimiento.Location = New System.Drawing.Point(252, 6)
        Me.grdMantenimiento.MainView = Me.gvMantenimiento
        Me.grdMantenimiento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdMantenimiento.Name = "grdMantenimiento"
        Me.grdMantenimiento.Size = New System.Drawing.Size(1055, 890)
        Me.grdMantenimiento.TabIndex = 43
        Me.grdMantenimiento.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMantenimiento})
        '
        'gvMantenimiento
        '
        Me.gvMantenimiento.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.gvMantenimiento.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvMantenimiento.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.gvMantenimiento.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gvMantenimiento.Appearance.ViewCaption.Options.UseFont = True
        Me.gvMantenimiento.Appearance.ViewCaption.Options.UseForeColor = True
        Me.gvMantenimiento.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.gvMantenimiento.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gvMantenimiento.DetailHeight = 431
        Me.gvMantenimiento.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvMantenimiento.GridControl = Me.grdMantenimiento
        Me.gvMantenimiento.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvMantenimiento.Name = "gvMantenimiento"
        Me.gvMantenimiento.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMantenimiento.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMantenimiento.OptionsBehavior.Editable = False
        Me.gvMantenimiento.OptionsBehavior.ReadOnly = True
        Me.gvMantenimiento.OptionsCustomization.AllowRowSizing = True
        Me.gvMantenimiento.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMantenimiento.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMantenimiento.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvMantenimiento.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvMantenimiento.OptionsSelection.UseIndicatorForSelection = False
        Me.gvMantenimiento.OptionsView.AllowCellMerge = True
        Me.gvMantenimiento.OptionsView.ShowGroupPanel = False
        Me.gvMantenimiento.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMantenimiento.OptionsView.ShowViewCaption = True
        '
        'Dev_Asignacion
        '
        Me.Dev_Asignacion.Controls.Add(Me.pnlAsignacion)
        Me.Dev_Asignacion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Asignacion.Name = "Dev_Asignacion"
        Me.Dev_Asignacion.Size = New System.Drawing.Size(1053, 724)
        Me.Dev_Asignacion.Text = "Territorio"
        '
        'pnlAsignacion
        '
        Me.pnlAsignacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlAsignacion.Controls.Add(Me.grdAsignacion)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigFiltro)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigCPs)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigMunicipios)
        Me.pnlAsignacion.Controls.Add(Me.GCAsigProvincias)
        Me.pnlAsignacion.Location = New System.Drawing.Point(0, 0)
        Me.pnlAsignacion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlAsignacion.Name = "pnlAsignacion"
        Me.pnlAsignacion.Size = New System.Drawing.Size(1305, 900)
        Me.pnlAsignacion.TabIndex = 0
        '
        'grdAsignacion
        '
        Me.grdAsignacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdAsignacion.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdAsignacion.Location = New System.Drawing.Point(252, 6)
        Me.grdAsignacion.MainView = Me.gvAsignacion
        Me.grdAsignacion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdAsignacion.Name = "grdAsignacion"
        Me.grdAsignacion.Size = New System.Drawing.Size(1103, 885)
        Me.grdAsignacion.TabIndex = 44
        Me.grdAsignacion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAsignacion})
        '
        'gvAsignacion
        '
        Me.gvAsignacion.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.gvAsignacion.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvAsignacion.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseFont = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseForeColor = True
        Me.gvAsignacion.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.gvAsignacion.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gvAsignacion.DetailHeight = 431
        Me.gvAsignacion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvAsignacion.GridControl = Me.grdAsignacion
        Me.gvAsignacion.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvAsignacion.Name = "gvAsignacion"
        Me.gvAsignacion.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsBehavior.Editable = False
        Me.gvAsignacion.OptionsBehavior.ReadOnly = True
        Me.gvAsignacion.OptionsCustomization.AllowRowSizing = True
        Me.gvAsignacion.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAsignacion.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvAsignacion.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvAsignacion.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvAsignacion.OptionsSelection.UseIndicatorForSelection = False
        Me.gvAsignacion.OptionsView.AllowCellMerge = True
        Me.gvAsignacion.OptionsView.ShowGroupPanel = False
        Me.gvAsignacion.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsView.ShowViewCaption = True
        '
        'GCAsigFiltro
        '
        Me.GCAsigFiltro.Controls.Add(Me.txtAsigFiltro)
        Me.GCAsigFiltro.Controls.Add(Me.lblAsigFiltrar)
        Me.GCAsigFiltro.Location = New System.Drawing.Point(8, 452)
        Me.GCAsigFiltro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigFiltro.Name = "GCAsigFiltro"
        Me.GCAsigFiltro.ShowCaption = False
        Me.GCAsigFiltro.Size = New System.Drawing.Size(237, 38)
        Me.GCAsigFiltro.TabIndex = 4
        Me.GCAsigFiltro.Text = "GroupControl1"
        '
        'txtAsigFiltro
        '
        Me.txtAsigFiltro.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.txtAsigFiltro.Location = New System.Drawing.Point(97, 7)
        Me.txtAsigFiltro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAsigFiltro.Name = "txtAsigFiltro"
        Me.txtAsigFiltro.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtAsigFiltro.Size = New System.Drawing.Size(134, 22)
        Me.txtAsigFiltro.TabIndex = 3
        '
        'lblAsigFiltrar
        '
        Me.lblAsigFiltrar.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAsigFiltrar.Appearance.Options.UseFont = True
        Me.lblAsigFiltrar.Location = New System.Drawing.Point(6, 11)
        Me.lblAsigFiltrar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblAsigFiltrar.Name = "lblAsigFiltrar"
        Me.lblAsigFiltrar.Size = New System.Drawing.Size(73, 17)
        Me.lblAsigFiltrar.TabIndex = 2
        Me.lblAsigFiltrar.Text = "Filtrar por:"
        '
        'GCAsigCPs
        '
        Me.GCAsigCPs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GCAsigCPs.Controls.Add(Me.Dev_lstAsigCPs)
        Me.GCAsigCPs.Location = New System.Drawing.Point(8, 496)
        Me.GCAsigCPs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigCPs.Name = "GCAsigCPs"
        Me.GCAsigCPs.Size = New System.Drawing.Size(237, 395)
        Me.GCAsigCPs.TabIndex = 3
        Me.GCAsigCPs.Text = "Códigos Postales"
        '
        'Dev_lstAsigCPs
        '
        Me.Dev_lstAsigCPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigCPs.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigCPs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigCPs.Name = "Dev_lstAsigCPs"
        Me.Dev_lstAsigCPs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigCPs.Size = New System.Drawing.Size(233, 365)
        Me.Dev_lstAsigCPs.TabIndex = 0
        '
        'GCAsigMunicipios
        '
        Me.GCAsigMunicipios.Controls.Add(Me.Dev_lstAsigMunicipios)
        Me.GCAsigMunicipios.Location = New System.Drawing.Point(8, 229)
        Me.GCAsigMunicipios.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigMunicipios.Name = "GCAsigMunicipios"
        Me.GCAsigMunicipios.Size = New System.Drawing.Size(237, 215)
        Me.GCAsigMunicipios.TabIndex = 2
        Me.GCAsigMunicipios.Text = "Municipios"
        '
        'Dev_lstAsigMunicipios
        '
        Me.Dev_lstAsigMunicipios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigMunicipios.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigMunicipios.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigMunicipios.Name = "Dev_lstAsigMunicipios"
        Me.Dev_lstAsigMunicipios.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigMunicipios.Size = New System.Drawing.Size(233, 185)
        Me.Dev_lstAsigMunicipios.TabIndex = 0
        '
        'GCAsigProvincias
        '
        Me.GCAsigProvincias.Controls.Add(Me.Dev_lstAsigProvincias)
        Me.GCAsigProvincias.Location = New System.Drawing.Point(8, 6)
        Me.GCAsigProvincias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCAsigProvincias.Name = "GCAsigProvincias"
        Me.GCAsigProvincias.Size = New System.Drawing.Size(237, 215)
        Me.GCAsigProvincias.TabIndex = 1
        Me.GCAsigProvincias.Text = "Provincias"
        '
        'Dev_lstAsigProvincias
        '
        Me.Dev_lstAsigProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigProvincias.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstAsigProvincias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstAsigProvincias.Name = "Dev_lstAsigProvincias"
        Me.Dev_lstAsigProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigProvincias.Size = New System.Drawing.Size(233, 185)
        Me.Dev_lstAsigProvincias.TabIndex = 0
        '
        'GCMantRegProvincias
        '
        Me.GCMantRegProvincias.Location = New System.Drawing.Point(10, 106)
        Me.GCMantRegProvincias.Name = "GCMantRegProvincias"
        Me.GCMantRegProvincias.Size = New System.Drawing.Size(328, 210)
        Me.GCMantRegProvincias.TabIndex = 4
        '
        'btnMantRegAceptar
        '
        Me.btnMantRegAceptar.Location = New System.Drawing.Point(272, 324)
        Me.btnMantRegAceptar.Name = "btnMantRegAceptar"
        Me.btnMantRegAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantRegAceptar.TabIndex = 3
        '
        'btnMantRegCancelar
        '
        Me.btnMantRegCancelar.Location = New System.Drawing.Point(202, 324)
        Me.btnMantRegCancelar.Name = "btnMantRegCancelar"
        Me.btnMantRegCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantRegCancelar.TabIndex = 2
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.txtMantRegNombre)
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Location = New System.Drawing.Point(10, 68)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl2.TabIndex = 1
        '
        'txtMantRegNombre
        '
        Me.txtMantRegNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantRegNombre.Name = "txtMantRegNombre"
        Me.txtMantRegNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantRegNombre.Size = New System.Drawing.Size(238, 22)
        Me.txtMantRegNombre.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(0, 17)
        Me.LabelControl1.TabIndex = 2
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.txtMantRegN)
        Me.GroupControl3.Controls.Add(Me.LabelControl2)
        Me.GroupControl3.Location = New System.Drawing.Point(10, 31)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl3.TabIndex = 0
        '
        'txtMantRegN
        '
        Me.txtMantRegN.Location = New System.Drawing.Point(83, 6)
        Me.txtMantRegN.Name = "txtMantRegN"
        Me.txtMantRegN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantRegN.Size = New System.Drawing.Size(238, 22)
        Me.txtMantRegN.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(0, 17)
        Me.LabelControl2.TabIndex = 2
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnInsertarRegion, Me.BarBtnEditarRegion, Me.BarBtnBorrarRegion, Me.BarBtnInsertarZona, Me.BarBtnEditarZona, Me.BarBtnBorrarZona, Me.BarBtnInsertarConcesion, Me.BarBtnEditarConcesion, Me.BarBtnBorrarConcesion, Me.BarImgDownUp, Me.BarBtnImprimir, Me.BarStaticItem1, Me.BarStaticItem3, Me.BarSubItem1, Me.BarMenuSeleccion, Me.BarBtnCrearNueva, Me.BarBtnModActual, Me.BarChkMerge, Me.BarChkMostrarIds})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 39
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.chkMostrarIs})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarImgDownUp), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuSeleccion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkMerge), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkMostrarIds), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnImprimir), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "  "
        Me.BarStaticItem3.Id = 28
        Me.BarStaticItem3.Name = "BarStaticItem3"
        '
        'BarImgDownUp
        '
        Me.BarImgDownUp.Id = 21
        Me.BarImgDownUp.ImageOptions.Image = My.Resources.Resources.database
        Me.BarImgDownUp.Name = "BarImgDownUp"
        Me.BarImgDownUp.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarMenuSeleccion
        '
        Me.BarMenuSeleccion.Caption = "Selección de red"
        Me.BarMenuSeleccion.Id = 30
        Me.BarMenuSeleccion.Name = "BarMenuSeleccion"
        ToolTipTitleItem1.Appearance.Image = My.Resources.Resources.database
        ToolTipTitleItem1.Appearance.Options.UseImage = True
        ToolTipTitleItem1.ImageOptions.Image = My.Resources.Resources.database
        ToolTipTitleItem1.Text = "Selección de red"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "           Seleccionar una red " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "para consultas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "                                 Simmix"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BarMenuSeleccion.SuperTip = SuperToolTip1
        '
        'BarChkMerge
        '
        Me.BarChkMerge.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarChkMerge.Caption = "Unir filas"
        Me.BarChkMerge.Edit = Me.RepositoryItemCheckEdit1
        Me.BarChkMerge.EditWidth = 15
        Me.BarChkMerge.Id = 37
        Me.BarChkMerge.Name = "BarChkMerge"
        Me.BarChkMerge.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem25.Text = "Unir filas"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mostrar las filas del grid sin " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mostrar duplicados por columna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "                                        Simmix"
        SuperToolTip2.Items.Add(ToolTipTitleItem25)
        SuperToolTip2.Items.Add(ToolTipItem14)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem16)
        SuperToolTip2.Items.Add(ToolTipTitleItem26)
        Me.BarChkMerge.SuperTip = SuperToolTip2
        Me.BarChkMerge.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'BarChkMostrarIds
        '
        Me.BarChkMostrarIds.Caption = "Mostrar id`s"
        Me.BarChkMostrarIds.Edit = Me.chkMostrarIs
        Me.BarChkMostrarIds.EditWidth = 20
        Me.BarChkMostrarIds.Id = 38
        Me.BarChkMostrarIds.Name = "BarChkMostrarIds"
        Me.BarChkMostrarIds.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'chkMostrarIs
        '
        Me.chkMostrarIs.AutoHeight = False
        Me.chkMostrarIs.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.chkMostrarIs.Name = "chkMostrarIs"
        Me.chkMostrarIs.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'BarBtnImprimir
        '
        Me.BarBtnImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnImprimir.Caption = "Imprimir"
        Me.BarBtnImprimir.Id = 24
        Me.BarBtnImprimir.ImageOptions.Image = My.Resources.Resources.printer
        Me.BarBtnImprimir.Name = "BarBtnImprimir"
        ToolTipTitleItem27.Appearance.Image = My.Resources.Resources.printer
        ToolTipTitleItem27.Appearance.Options.UseImage = True
        ToolTipTitleItem27.ImageOptions.Image = My.Resources.Resources.printer
        ToolTipTitleItem27.Text = "Imprimir"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "           Imprimir lo que se está " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mostrando en el grid de datos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem36.LeftIndent = 6
        ToolTipTitleItem36.Text = "                                       Simmix"
        SuperToolTip15.Items.Add(ToolTipTitleItem27)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.Items.Add(ToolTipSeparatorItem17)
        SuperToolTip15.Items.Add(ToolTipTitleItem36)
        Me.BarBtnImprimir.SuperTip = SuperToolTip15
        Me.BarBtnImprimir.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Id = 26
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1066, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 850)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1066, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 810)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1066, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 810)
        '
        'BarBtnInsertarRegion
        '
        Me.BarBtnInsertarRegion.Caption = "Insertar"
        Me.BarBtnInsertarRegion.Id = 9
        Me.BarBtnInsertarRegion.Name = "BarBtnInsertarRegion"
        '
        'BarBtnEditarRegion
        '
        Me.BarBtnEditarRegion.Caption = "Editar"
        Me.BarBtnEditarRegion.Id = 10
        Me.BarBtnEditarRegion.Name = "BarBtnEditarRegion"
        '
        'BarBtnBorrarRegion
        '
        Me.BarBtnBorrarRegion.Caption = "Borrar"
        Me.BarBtnBorrarRegion.Id = 11
        Me.BarBtnBorrarRegion.Name = "BarBtnBorrarRegion"
        '
        'BarBtnInsertarZona
        '
        Me.BarBtnInsertarZona.Caption = "Insertar"
        Me.BarBtnInsertarZona.Id = 12
        Me.BarBtnInsertarZona.Name = "BarBtnInsertarZona"
        '
        'BarBtnEditarZona
        '
        Me.BarBtnEditarZona.Caption = "Editar"
        Me.BarBtnEditarZona.Id = 13
        Me.BarBtnEditarZona.Name = "BarBtnEditarZona"
        '
        'BarBtnBorrarZona
        '
        Me.BarBtnBorrarZona.Caption = "Borrar"
        Me.BarBtnBorrarZona.Id = 14
        Me.BarBtnBorrarZona.Name = "BarBtnBorrarZona"
        '
        'BarBtnInsertarConcesion
        '
        Me.BarBtnInsertarConcesion.Caption = "Insertar"
        Me.BarBtnInsertarConcesion.Id = 15
        Me.BarBtnInsertarConcesion.Name = "BarBtnInsertarConcesion"
        '
        'BarBtnEditarConcesion
        '
        Me.BarBtnEditarConcesion.Caption = "Editar"
        Me.BarBtnEditarConcesion.Id = 16
        Me.BarBtnEditarConcesion.Name = "BarBtnEditarConcesion"
        '
        'BarBtnBorrarConcesion
        '
        Me.BarBtnBorrarConcesion.Caption = "Borrar"
        Me.BarBtnBorrarConcesion.Id = 17
        Me.BarBtnBorrarConcesion.Name = "BarBtnBorrarConcesion"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Download"
        Me.BarSubItem1.Id = 29
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarBtnCrearNueva
        '
        Me.BarBtnCrearNueva.Caption = "Crear nueva"
        Me.BarBtnCrearNueva.Id = 34
        Me.BarBtnCrearNueva.Name = "BarBtnCrearNueva"
        '
        'BarBtnModActual
        '
        Me.BarBtnModActual.Caption = "Modificar actual"
        Me.BarBtnModActual.Id = 35
        Me.BarBtnModActual.Name = "BarBtnModActual"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl14.TabIndex = 2
        Me.LabelControl14.Text = "Filtrar por:"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Appearance.Options.UseFont = True
        Me.lblEmpresa.Location = New System.Drawing.Point(14, 55)
        Me.lblEmpresa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(84, 18)
        Me.lblEmpresa.TabIndex = 92
        Me.lblEmpresa.Text = "Red actual:"
        '
        'lblNombreEmpresa
        '
        Me.lblNombreEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreEmpresa.Appearance.Options.UseFont = True
        Me.lblNombreEmpresa.Location = New System.Drawing.Point(103, 55)
        Me.lblNombreEmpresa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblNombreEmpresa.Name = "lblNombreEmpresa"
        Me.lblNombreEmpresa.Size = New System.Drawing.Size(69, 18)
        Me.lblNombreEmpresa.TabIndex = 93
        Me.lblNombreEmpresa.Text = "Empresa:"
        '
        'frmRed_Usuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1066, 850)
        Me.Controls.Add(Me.lblNombreEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Dev_DockTab)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmRed_Usuario.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmRed_Usuario.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(916, 730)
        Me.Name = "frmRed_Usuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Red"
        CType(Me.NEntryContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NEntryContainer8.ResumeLayout(False)
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_DockTab.ResumeLayout(False)
        Me.Dev_Mantenimiento.ResumeLayout(False)
        CType(Me.pnlMantenimiento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMantenimiento.ResumeLayout(False)
        CType(Me.Dev_DockTab2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_DockTab2.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.GCMantAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantAM.ResumeLayout(False)
        CType(Me.Dev_lstMantAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMantpv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantpv.ResumeLayout(False)
        CType(Me.Dev_lstMantPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMantConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantConcesiones.ResumeLayout(False)
        CType(Me.Dev_lstMantConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMantZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantZonas.ResumeLayout(False)
        CType(Me.Dev_lstMantZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.GCMantProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantProvincias.ResumeLayout(False)
        CType(Me.Dev_lstMantProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMantRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMantRegiones.ResumeLayout(False)
        CType(Me.Dev_lstMantRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMantenimiento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMantenimiento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Asignacion.ResumeLayout(False)
        CType(Me.pnlAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAsignacion.ResumeLayout(False)
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigFiltro.ResumeLayout(False)
        Me.GCAsigFiltro.PerformLayout()
        CType(Me.txtAsigFiltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigCPs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigCPs.ResumeLayout(False)
        CType(Me.Dev_lstAsigCPs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigMunicipios.ResumeLayout(False)
        CType(Me.Dev_lstAsigMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigProvincias.ResumeLayout(False)
        CType(Me.Dev_lstAsigProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMantRegProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txtMantRegNombre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.txtMantRegN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMostrarIs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
