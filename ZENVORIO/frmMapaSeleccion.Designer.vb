Partial Class frmMapaSeleccion
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapaSeleccion))
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPushPin = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.UC_PushPin1 = New ZENVORIO.UC_PushPin()
        Me.DockDatos = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelDatos = New DevExpress.XtraEditors.PanelControl()
        Me.DockPanel2 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.GCInstalacionPorRadio = New DevExpress.XtraEditors.GroupControl()
        Me.LookUpEditCP = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnGenInstalacion = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.spinEditRadConducc = New DevExpress.XtraEditors.SpinEdit()
        Me.GCBuscar = New DevExpress.XtraEditors.GroupControl()
        Me.LookUpEditCPFind = New DevExpress.XtraEditors.LookUpEdit()
        Me.lookUpEditMuniFind = New DevExpress.XtraEditors.LookUpEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnBuscarCP = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GCred = New DevExpress.XtraEditors.GroupControl()
        Me.GCAM = New DevExpress.XtraEditors.GroupControl()
        Me.lstAM = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnMostrarAreaManagers = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMostrarPv = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMostrarCon = New DevExpress.XtraEditors.SimpleButton()
        Me.GCPvs = New DevExpress.XtraEditors.GroupControl()
        Me.lstPv = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCCon = New DevExpress.XtraEditors.GroupControl()
        Me.lstConces = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnCerrar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMostrarZonas = New DevExpress.XtraEditors.SimpleButton()
        Me.GCZona = New DevExpress.XtraEditors.GroupControl()
        Me.lstZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.NoDocumentsView1 = New DevExpress.XtraBars.Docking2010.Views.NoDocuments.NoDocumentsView(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TileNavMapa = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.BtnCps = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnInicializa = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavPin = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnBuscar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnGenerarInstalacion = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnBoundaryPv = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavCategory3 = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnPuntosVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnIndicador = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnAsignar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarBtnInsertarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarZona = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPVInsertar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPVEditar = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPVBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarRegion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckPVSplit = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.chkSplitTerritorio = New DevExpress.XtraBars.BarCheckItem()
        Me.btnSplitsTerritorio = New DevExpress.XtraBars.BarButtonItem()
        Me.chkSplitTerritorioAsig = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSplitsTerritorioAsig = New DevExpress.XtraBars.BarButtonItem()
        Me.chkSplitTerritorioAsign = New DevExpress.XtraBars.BarCheckItem()
        Me.BarBtnInsertarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarAM = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPushPin.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        Me.DockDatos.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.PanelDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel2.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.GCInstalacionPorRadio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCInstalacionPorRadio.SuspendLayout()
        CType(Me.LookUpEditCP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinEditRadConducc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCBuscar.SuspendLayout()
        CType(Me.LookUpEditCPFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lookUpEditMuniFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCred, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCred.SuspendLayout()
        CType(Me.GCAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAM.SuspendLayout()
        CType(Me.lstAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCPvs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCPvs.SuspendLayout()
        CType(Me.lstPv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCCon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCCon.SuspendLayout()
        CType(Me.lstConces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCZona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCZona.SuspendLayout()
        CType(Me.lstZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoDocumentsView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPushPin})
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockDatos, Me.DockPanel2})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'DockPushPin
        '
        Me.DockPushPin.Controls.Add(Me.ControlContainer1)
        Me.DockPushPin.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.ID = New System.Guid("a83cd829-a7f7-4f25-93cd-b3225f645502")
        Me.DockPushPin.Location = New System.Drawing.Point(0, 40)
        Me.DockPushPin.Name = "DockPushPin"
        Me.DockPushPin.OriginalSize = New System.Drawing.Size(329, 200)
        Me.DockPushPin.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.SavedIndex = 1
        Me.DockPushPin.Size = New System.Drawing.Size(329, 286)
        Me.DockPushPin.Text = "PushPin"
        Me.DockPushPin.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.UC_PushPin1)
        Me.ControlContainer1.Location = New System.Drawing.Point(3, 26)
        Me.ControlContainer1.Name = "ControlContainer1"
        Me.ControlContainer1.Size = New System.Drawing.Size(322, 257)
        Me.ControlContainer1.TabIndex = 0
        '
        'UC_PushPin1
        '
        Me.UC_PushPin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_PushPin1.Location = New System.Drawing.Point(0, 0)
        Me.UC_PushPin1.Name = "UC_PushPin1"
        Me.UC_PushPin1.Size = New System.Drawing.Size(322, 257)
        Me.UC_PushPin1.TabIndex = 134
        '
        'DockDatos
        '
        Me.DockDatos.Controls.Add(Me.DockPanel1_Container)
        Me.DockDatos.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockDatos.ID = New System.Guid("abf0c630-fa77-4eda-8972-cbc91e217970")
        Me.DockDatos.Location = New System.Drawing.Point(0, 326)
        Me.DockDatos.Name = "DockDatos"
        Me.DockDatos.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockDatos.Size = New System.Drawing.Size(856, 200)
        Me.DockDatos.Text = "Datos"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.PanelDatos)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(3, 27)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(850, 170)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'PanelDatos
        '
        Me.PanelDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatos.Location = New System.Drawing.Point(0, 0)
        Me.PanelDatos.Name = "PanelDatos"
        Me.PanelDatos.Size = New System.Drawing.Size(850, 170)
        Me.PanelDatos.TabIndex = 0
        '
        'DockPanel2
        '
        Me.DockPanel2.Controls.Add(Me.DockPanel2_Container)
        Me.DockPanel2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockPanel2.ID = New System.Guid("70c5dd56-3bcb-4097-9112-f39c83da8a13")
        Me.DockPanel2.Location = New System.Drawing.Point(0, 40)
        Me.DockPanel2.Name = "DockPanel2"
        Me.DockPanel2.OriginalSize = New System.Drawing.Size(527, 200)
        Me.DockPanel2.Size = New System.Drawing.Size(856, 286)
        Me.DockPanel2.Text = "Mapa"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.GCInstalacionPorRadio)
        Me.DockPanel2_Container.Controls.Add(Me.GCBuscar)
        Me.DockPanel2_Container.Controls.Add(Me.MapCtrl)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(3, 26)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(850, 256)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'GCInstalacionPorRadio
        '
        Me.GCInstalacionPorRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCInstalacionPorRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.GCInstalacionPorRadio.Controls.Add(Me.LookUpEditCP)
        Me.GCInstalacionPorRadio.Controls.Add(Me.LabelControl1)
        Me.GCInstalacionPorRadio.Controls.Add(Me.LabelControl3)
        Me.GCInstalacionPorRadio.Controls.Add(Me.btnGenInstalacion)
        Me.GCInstalacionPorRadio.Controls.Add(Me.SimpleButton4)
        Me.GCInstalacionPorRadio.Controls.Add(Me.spinEditRadConducc)
        Me.GCInstalacionPorRadio.Location = New System.Drawing.Point(225, 15)
        Me.GCInstalacionPorRadio.Name = "GCInstalacionPorRadio"
        Me.GCInstalacionPorRadio.Size = New System.Drawing.Size(381, 111)
        Me.GCInstalacionPorRadio.TabIndex = 134
        Me.GCInstalacionPorRadio.Text = "Generar territorio por radio de conducción"
        Me.GCInstalacionPorRadio.Visible = False
        '
        'LookUpEditCP
        '
        Me.LookUpEditCP.Location = New System.Drawing.Point(179, 39)
        Me.LookUpEditCP.Name = "LookUpEditCP"
        Me.LookUpEditCP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEditCP.Properties.DropDownRows = 10
        Me.LookUpEditCP.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.LookUpEditCP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.LookUpEditCP.Properties.ValueMember = "Municipio"
        Me.LookUpEditCP.Size = New System.Drawing.Size(77, 20)
        Me.LookUpEditCP.TabIndex = 20
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(116, 42)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl1.TabIndex = 14
        Me.LabelControl1.Text = "CP inicio"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 72)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(157, 13)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "Radio conducción (minutos)"
        '
        'btnGenInstalacion
        '
        Me.btnGenInstalacion.Appearance.Options.UseTextOptions = True
        Me.btnGenInstalacion.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnGenInstalacion.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnGenInstalacion.ImageOptions.Image = CType(resources.GetObject("btnGenInstalacion.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGenInstalacion.Location = New System.Drawing.Point(262, 33)
        Me.btnGenInstalacion.Name = "btnGenInstalacion"
        Me.btnGenInstalacion.Size = New System.Drawing.Size(110, 32)
        Me.btnGenInstalacion.TabIndex = 10
        Me.btnGenInstalacion.Text = "Generar"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(262, 71)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(110, 32)
        Me.SimpleButton4.TabIndex = 7
        Me.SimpleButton4.Text = "Cerrar"
        '
        'spinEditRadConducc
        '
        Me.spinEditRadConducc.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spinEditRadConducc.Location = New System.Drawing.Point(197, 69)
        Me.spinEditRadConducc.Name = "spinEditRadConducc"
        Me.spinEditRadConducc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.spinEditRadConducc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spinEditRadConducc.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.spinEditRadConducc.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spinEditRadConducc.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.spinEditRadConducc.Properties.MaxValue = New Decimal(New Integer() {300, 0, 0, 0})
        Me.spinEditRadConducc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.spinEditRadConducc.Size = New System.Drawing.Size(59, 20)
        Me.spinEditRadConducc.TabIndex = 11
        '
        'GCBuscar
        '
        Me.GCBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCBuscar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.GCBuscar.Controls.Add(Me.LookUpEditCPFind)
        Me.GCBuscar.Controls.Add(Me.lookUpEditMuniFind)
        Me.GCBuscar.Controls.Add(Me.SimpleButton1)
        Me.GCBuscar.Controls.Add(Me.LabelControl4)
        Me.GCBuscar.Controls.Add(Me.LabelControl2)
        Me.GCBuscar.Controls.Add(Me.btnBuscarCP)
        Me.GCBuscar.Controls.Add(Me.SimpleButton2)
        Me.GCBuscar.Location = New System.Drawing.Point(191, 47)
        Me.GCBuscar.Name = "GCBuscar"
        Me.GCBuscar.Size = New System.Drawing.Size(434, 167)
        Me.GCBuscar.TabIndex = 135
        Me.GCBuscar.Text = "Buscar Código postal / Municipio"
        Me.GCBuscar.Visible = False
        '
        'LookUpEditCPFind
        '
        Me.LookUpEditCPFind.Location = New System.Drawing.Point(233, 33)
        Me.LookUpEditCPFind.Name = "LookUpEditCPFind"
        Me.LookUpEditCPFind.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEditCPFind.Properties.DropDownRows = 10
        Me.LookUpEditCPFind.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.LookUpEditCPFind.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.LookUpEditCPFind.Properties.ValueMember = "Municipio"
        Me.LookUpEditCPFind.Size = New System.Drawing.Size(77, 20)
        Me.LookUpEditCPFind.TabIndex = 19
        '
        'lookUpEditMuniFind
        '
        Me.lookUpEditMuniFind.Location = New System.Drawing.Point(79, 82)
        Me.lookUpEditMuniFind.Name = "lookUpEditMuniFind"
        Me.lookUpEditMuniFind.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lookUpEditMuniFind.Properties.DropDownRows = 10
        Me.lookUpEditMuniFind.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.lookUpEditMuniFind.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.lookUpEditMuniFind.Properties.ValueMember = "Municipio"
        Me.lookUpEditMuniFind.Size = New System.Drawing.Size(231, 20)
        Me.lookUpEditMuniFind.TabIndex = 18
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.Options.UseTextOptions = True
        Me.SimpleButton1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.SimpleButton1.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.Location = New System.Drawing.Point(316, 76)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(110, 32)
        Me.SimpleButton1.TabIndex = 17
        Me.SimpleButton1.Text = "Buscar municipio"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(13, 85)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl4.TabIndex = 16
        Me.LabelControl4.Text = "Municipio"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(151, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(76, 13)
        Me.LabelControl2.TabIndex = 14
        Me.LabelControl2.Text = "Código postal"
        '
        'btnBuscarCP
        '
        Me.btnBuscarCP.Appearance.Options.UseTextOptions = True
        Me.btnBuscarCP.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnBuscarCP.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnBuscarCP.ImageOptions.Image = CType(resources.GetObject("btnBuscarCP.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBuscarCP.Location = New System.Drawing.Point(316, 27)
        Me.btnBuscarCP.Name = "btnBuscarCP"
        Me.btnBuscarCP.Size = New System.Drawing.Size(110, 32)
        Me.btnBuscarCP.TabIndex = 10
        Me.btnBuscarCP.Text = "Buscar CP"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(316, 128)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(110, 32)
        Me.SimpleButton2.TabIndex = 7
        Me.SimpleButton2.Text = "Cerrar"
        '
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.ImageList = Me.ImageCollection1
        Me.MapCtrl.Location = New System.Drawing.Point(0, 0)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.Visible = False
        Me.MapCtrl.Size = New System.Drawing.Size(850, 256)
        Me.MapCtrl.TabIndex = 5
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(40, 40)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "geopoint_32x32.png")
        Me.ImageCollection1.InsertImage(My.Resources.Resources.pushpin_32x32, "pushpin_32x32", GetType(My.Resources.Resources), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "pushpin_32x32")
        Me.ImageCollection1.Images.SetKeyName(2, "Logo_Abarth.png")
        Me.ImageCollection1.Images.SetKeyName(3, "Logo_Alfa Romeo.png")
        Me.ImageCollection1.Images.SetKeyName(4, "Logo_Aston Martin.png")
        Me.ImageCollection1.Images.SetKeyName(5, "Logo_Valvivia.png")
        Me.ImageCollection1.Images.SetKeyName(6, "Logo_Bentley.png")
        Me.ImageCollection1.Images.SetKeyName(7, "Logo_BMW.png")
        Me.ImageCollection1.Images.SetKeyName(8, "Logo_BYD.png")
        Me.ImageCollection1.Images.SetKeyName(9, "Logo_Cadillac.png")
        Me.ImageCollection1.Images.SetKeyName(10, "Logo_Chevrolet.png")
        Me.ImageCollection1.Images.SetKeyName(11, "Logo_Chrysler.png")
        Me.ImageCollection1.Images.SetKeyName(12, "Logo_Citroën.png")
        Me.ImageCollection1.Images.SetKeyName(13, "Logo_Dacia.png")
        Me.ImageCollection1.Images.SetKeyName(14, "Logo_DAF.png")
        Me.ImageCollection1.Images.SetKeyName(15, "Logo_Daihatsu.png")
        Me.ImageCollection1.Images.SetKeyName(16, "Logo_Dodge.png")
        Me.ImageCollection1.Images.SetKeyName(17, "Logo_Ferrari.png")
        Me.ImageCollection1.Images.SetKeyName(18, "Logo_Fiat.png")
        Me.ImageCollection1.Images.SetKeyName(19, "Logo_Ford.png")
        Me.ImageCollection1.Images.SetKeyName(20, "Logo_Harley.png")
        Me.ImageCollection1.Images.SetKeyName(21, "Logo_Honda.png")
        Me.ImageCollection1.Images.SetKeyName(22, "Logo_Hummer.png")
        Me.ImageCollection1.Images.SetKeyName(23, "Logo_Hyundai.png")
        Me.ImageCollection1.Images.SetKeyName(24, "Logo_Infiniti.png")
        Me.ImageCollection1.Images.SetKeyName(25, "Logo_Isuzu.png")
        Me.ImageCollection1.Images.SetKeyName(26, "Logo_Iveco.png")
        Me.ImageCollection1.Images.SetKeyName(27, "Logo_Jaguar.png")
        Me.ImageCollection1.Images.SetKeyName(28, "Logo_Jeep.png")
        Me.ImageCollection1.Images.SetKeyName(29, "Logo_Kawasaki.jpg")
        Me.ImageCollection1.Images.SetKeyName(30, "Logo_KTM.jpg")
        Me.ImageCollection1.Images.SetKeyName(31, "Logo_kymco.png")
        Me.ImageCollection1.Images.SetKeyName(32, "Logo_Lada.png")
        Me.ImageCollection1.Images.SetKeyName(33, "Logo_Lamborghini.png")
        Me.ImageCollection1.Images.SetKeyName(34, "Logo_Lancia.png")
        Me.ImageCollection1.Images.SetKeyName(35, "Logo_Land Rover.png")
        Me.ImageCollection1.Images.SetKeyName(36, "Logo_Lexus.png")
        Me.ImageCollection1.Images.SetKeyName(37, "Logo_Lotus.png")
        Me.ImageCollection1.Images.SetKeyName(38, "Logo_Mahindra.png")
        Me.ImageCollection1.Images.SetKeyName(39, "Logo_Maserati.png")
        Me.ImageCollection1.Images.SetKeyName(40, "Logo_Maybach.png")
        Me.ImageCollection1.Images.SetKeyName(41, "Logo_Mazda.png")
        Me.ImageCollection1.Images.SetKeyName(42, "Logo_McLaren.png")
        Me.ImageCollection1.Images.SetKeyName(43, "Logo_Mercedes.png")
        Me.ImageCollection1.Images.SetKeyName(44, "Logo_MG.png")
        Me.ImageCollection1.Images.SetKeyName(45, "Logo_Mini.png")
        Me.ImageCollection1.Images.SetKeyName(46, "Logo_Mitsubishi.png")
        Me.ImageCollection1.Images.SetKeyName(47, "Logo_Nissan.png")
        Me.ImageCollection1.Images.SetKeyName(48, "Logo_Oldsmobil.png")
        Me.ImageCollection1.Images.SetKeyName(49, "Logo_Opel.png")
        Me.ImageCollection1.Images.SetKeyName(50, "Logo_Peugeot.png")
        Me.ImageCollection1.Images.SetKeyName(51, "Logo_Piaggio.png")
        Me.ImageCollection1.Images.SetKeyName(52, "Logo_Pontiac.png")
        Me.ImageCollection1.Images.SetKeyName(53, "Logo_Porsche.png")
        Me.ImageCollection1.Images.SetKeyName(54, "Logo_Renault.png")
        Me.ImageCollection1.Images.SetKeyName(55, "Logo_Rolls-Royce.png")
        Me.ImageCollection1.Images.SetKeyName(56, "Logo_Rover.png")
        Me.ImageCollection1.Images.SetKeyName(57, "Logo_Saab.png")
        Me.ImageCollection1.Images.SetKeyName(58, "Logo_Seat.png")
        Me.ImageCollection1.Images.SetKeyName(59, "Logo_Skoda.png")
        Me.ImageCollection1.Images.SetKeyName(60, "Logo_Smart.png")
        Me.ImageCollection1.Images.SetKeyName(61, "Logo_SsangYong.png")
        Me.ImageCollection1.Images.SetKeyName(62, "Logo_Subaru.png")
        Me.ImageCollection1.Images.SetKeyName(63, "Logo_Suzuki.png")
        Me.ImageCollection1.Images.SetKeyName(64, "Logo_Tata.png")
        Me.ImageCollection1.Images.SetKeyName(65, "Logo_Tesla.png")
        Me.ImageCollection1.Images.SetKeyName(66, "Logo_Toyota.png")
        Me.ImageCollection1.Images.SetKeyName(67, "Logo_Triumph.png")
        Me.ImageCollection1.Images.SetKeyName(68, "Logo_Volkswagen.png")
        Me.ImageCollection1.Images.SetKeyName(69, "Logo_Volvo.png")
        Me.ImageCollection1.Images.SetKeyName(70, "Logo_Westfield.png")
        Me.ImageCollection1.Images.SetKeyName(71, "Logo_Yamaha.png")
        Me.ImageCollection1.Images.SetKeyName(72, "PushPinAzul.png")
        Me.ImageCollection1.Images.SetKeyName(73, "Logo_Kia Motors.png")
        '
        'GCred
        '
        Me.GCred.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCred.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.GCred.Controls.Add(Me.GCAM)
        Me.GCred.Controls.Add(Me.btnMostrarAreaManagers)
        Me.GCred.Controls.Add(Me.btnMostrarPv)
        Me.GCred.Controls.Add(Me.btnMostrarCon)
        Me.GCred.Controls.Add(Me.GCPvs)
        Me.GCred.Controls.Add(Me.GCCon)
        Me.GCred.Controls.Add(Me.btnCerrar)
        Me.GCred.Controls.Add(Me.btnMostrarZonas)
        Me.GCred.Controls.Add(Me.GCZona)
        Me.GCred.Location = New System.Drawing.Point(100, 66)
        Me.GCred.Name = "GCred"
        Me.GCred.Size = New System.Drawing.Size(750, 308)
        Me.GCred.TabIndex = 133
        Me.GCred.Text = "Listado de la red"
        Me.GCred.Visible = False
        '
        'GCAM
        '
        Me.GCAM.Controls.Add(Me.lstAM)
        Me.GCAM.Location = New System.Drawing.Point(10, 22)
        Me.GCAM.Name = "GCAM"
        Me.GCAM.Size = New System.Drawing.Size(126, 279)
        Me.GCAM.TabIndex = 1
        Me.GCAM.Text = "Area Manager"
        '
        'lstAM
        '
        Me.lstAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAM.Location = New System.Drawing.Point(2, 23)
        Me.lstAM.Name = "lstAM"
        Me.lstAM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAM.Size = New System.Drawing.Size(122, 254)
        Me.lstAM.TabIndex = 0
        '
        'btnMostrarAreaManagers
        '
        Me.btnMostrarAreaManagers.Appearance.Options.UseTextOptions = True
        Me.btnMostrarAreaManagers.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnMostrarAreaManagers.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnMostrarAreaManagers.ImageOptions.Image = CType(resources.GetObject("btnMostrarAreaManagers.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMostrarAreaManagers.Location = New System.Drawing.Point(629, 72)
        Me.btnMostrarAreaManagers.Name = "btnMostrarAreaManagers"
        Me.btnMostrarAreaManagers.Size = New System.Drawing.Size(110, 32)
        Me.btnMostrarAreaManagers.TabIndex = 10
        Me.btnMostrarAreaManagers.Text = "Zona"
        '
        'btnMostrarPv
        '
        Me.btnMostrarPv.Appearance.Options.UseTextOptions = True
        Me.btnMostrarPv.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnMostrarPv.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnMostrarPv.ImageOptions.Image = CType(resources.GetObject("btnMostrarPv.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMostrarPv.Location = New System.Drawing.Point(629, 186)
        Me.btnMostrarPv.Name = "btnMostrarPv"
        Me.btnMostrarPv.Size = New System.Drawing.Size(110, 32)
        Me.btnMostrarPv.TabIndex = 9
        Me.btnMostrarPv.Text = "Punto de Venta"
        '
        'btnMostrarCon
        '
        Me.btnMostrarCon.Appearance.Options.UseTextOptions = True
        Me.btnMostrarCon.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnMostrarCon.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnMostrarCon.ImageOptions.Image = CType(resources.GetObject("btnMostrarCon.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMostrarCon.Location = New System.Drawing.Point(629, 148)
        Me.btnMostrarCon.Name = "btnMostrarCon"
        Me.btnMostrarCon.Size = New System.Drawing.Size(110, 32)
        Me.btnMostrarCon.TabIndex = 8
        Me.btnMostrarCon.Text = "Concesión"
        '
        'GCPvs
        '
        Me.GCPvs.Controls.Add(Me.lstPv)
        Me.GCPvs.Location = New System.Drawing.Point(449, 24)
        Me.GCPvs.Name = "GCPvs"
        Me.GCPvs.Size = New System.Drawing.Size(174, 279)
        Me.GCPvs.TabIndex = 2
        Me.GCPvs.Text = "Puntos de Venta"
        '
        'lstPv
        '
        Me.lstPv.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPv.Location = New System.Drawing.Point(2, 23)
        Me.lstPv.Name = "lstPv"
        Me.lstPv.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPv.Size = New System.Drawing.Size(170, 254)
        Me.lstPv.TabIndex = 0
        '
        'GCCon
        '
        Me.GCCon.Controls.Add(Me.lstConces)
        Me.GCCon.Location = New System.Drawing.Point(270, 24)
        Me.GCCon.Name = "GCCon"
        Me.GCCon.Size = New System.Drawing.Size(175, 279)
        Me.GCCon.TabIndex = 1
        Me.GCCon.Text = "Concesiones"
        '
        'lstConces
        '
        Me.lstConces.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstConces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstConces.Location = New System.Drawing.Point(2, 23)
        Me.lstConces.Name = "lstConces"
        Me.lstConces.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstConces.Size = New System.Drawing.Size(171, 254)
        Me.lstConces.TabIndex = 0
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(629, 271)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(112, 32)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "Cerrar"
        '
        'btnMostrarZonas
        '
        Me.btnMostrarZonas.Appearance.Options.UseTextOptions = True
        Me.btnMostrarZonas.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnMostrarZonas.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnMostrarZonas.ImageOptions.Image = CType(resources.GetObject("btnMostrarZonas.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMostrarZonas.Location = New System.Drawing.Point(629, 110)
        Me.btnMostrarZonas.Name = "btnMostrarZonas"
        Me.btnMostrarZonas.Size = New System.Drawing.Size(110, 32)
        Me.btnMostrarZonas.TabIndex = 6
        Me.btnMostrarZonas.Text = "Distrito"
        '
        'GCZona
        '
        Me.GCZona.Controls.Add(Me.lstZonas)
        Me.GCZona.Location = New System.Drawing.Point(140, 24)
        Me.GCZona.Name = "GCZona"
        Me.GCZona.Size = New System.Drawing.Size(126, 279)
        Me.GCZona.TabIndex = 0
        Me.GCZona.Text = "Zonas"
        '
        'lstZonas
        '
        Me.lstZonas.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstZonas.Location = New System.Drawing.Point(2, 23)
        Me.lstZonas.Name = "lstZonas"
        Me.lstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstZonas.Size = New System.Drawing.Size(122, 254)
        Me.lstZonas.TabIndex = 0
        '
        'DocumentManager1
        '
        Me.DocumentManager1.ClientControl = Me.MapCtrl
        Me.DocumentManager1.View = Me.NoDocumentsView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.NoDocumentsView1, Me.TabbedView1})
        '
        'NoDocumentsView1
        '
        '
        'TabbedView1
        '
        '
        'TileNavMapa
        '
        Me.TileNavMapa.Buttons.Add(Me.BtnCps)
        Me.TileNavMapa.Buttons.Add(Me.btnInicializa)
        Me.TileNavMapa.Buttons.Add(Me.TileNavPin)
        Me.TileNavMapa.Buttons.Add(Me.btnBuscar)
        Me.TileNavMapa.Buttons.Add(Me.btnGenerarInstalacion)
        Me.TileNavMapa.Buttons.Add(Me.btnBoundaryPv)
        Me.TileNavMapa.Buttons.Add(Me.TileNavCategory3)
        Me.TileNavMapa.Buttons.Add(Me.btnAsignar)
        Me.TileNavMapa.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavMapa.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavMapa.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavMapa.Location = New System.Drawing.Point(0, 0)
        Me.TileNavMapa.Name = "TileNavMapa"
        Me.TileNavMapa.Size = New System.Drawing.Size(856, 40)
        Me.TileNavMapa.TabIndex = 3
        Me.TileNavMapa.Text = "TileNavPane1"
        '
        'BtnCps
        '
        Me.BtnCps.Caption = "Mostrar Cps"
        Me.BtnCps.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnCps.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        Me.BtnCps.Name = "BtnCps"
        '
        'btnInicializa
        '
        Me.btnInicializa.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnInicializa.Caption = "Inicializar"
        Me.btnInicializa.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnInicializa.ImageOptions.Image = My.Resources.Resources.ic_clear_all_black_24dp
        Me.btnInicializa.Name = "btnInicializa"
        '
        'TileNavPin
        '
        Me.TileNavPin.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavPin.Caption = Nothing
        Me.TileNavPin.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavPin.ImageOptions.Image = My.Resources.Resources.ic_pin_drop_black_24dp
        Me.TileNavPin.Name = "TileNavPin"
        '
        'btnBuscar
        '
        Me.btnBuscar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnBuscar.Caption = "Buscar"
        Me.btnBuscar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnBuscar.ImageOptions.Image = CType(resources.GetObject("btnBuscar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBuscar.Name = "btnBuscar"
        '
        'btnGenerarInstalacion
        '
        Me.btnGenerarInstalacion.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnGenerarInstalacion.Caption = "Inst.Radio"
        Me.btnGenerarInstalacion.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnGenerarInstalacion.ImageOptions.Image = CType(resources.GetObject("btnGenerarInstalacion.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGenerarInstalacion.Name = "btnGenerarInstalacion"
        '
        'btnBoundaryPv
        '
        Me.btnBoundaryPv.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnBoundaryPv.Caption = "Generar mapa"
        Me.btnBoundaryPv.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnBoundaryPv.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        Me.btnBoundaryPv.Name = "btnBoundaryPv"
        '
        'TileNavCategory3
        '
        Me.TileNavCategory3.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavCategory3.Caption = "Opciones"
        Me.TileNavCategory3.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavCategory3.ImageOptions.Image = My.Resources.Resources.ic_view_quilt_black_24dp
        Me.TileNavCategory3.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnPuntosVenta, Me.btnIndicador})
        Me.TileNavCategory3.Name = "TileNavCategory3"
        Me.TileNavCategory3.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'btnPuntosVenta
        '
        Me.btnPuntosVenta.Caption = "Puntos de Venta"
        Me.btnPuntosVenta.Name = "btnPuntosVenta"
        Me.btnPuntosVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.Text = "Puntos de Venta"
        Me.btnPuntosVenta.Tile.Elements.Add(TileItemElement1)
        Me.btnPuntosVenta.Tile.Name = "TileBarItem1"
        '
        'btnIndicador
        '
        Me.btnIndicador.Caption = "Mostrar indicadores"
        Me.btnIndicador.Name = "btnIndicador"
        Me.btnIndicador.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Text = "Mostrar indicadores"
        Me.btnIndicador.Tile.Elements.Add(TileItemElement2)
        Me.btnIndicador.Tile.Name = "TileBarItem2"
        '
        'btnAsignar
        '
        Me.btnAsignar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnAsignar.Caption = "Asignar"
        Me.btnAsignar.ImageOptions.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnAsignar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnAsignar.ImageOptions.Image = My.Resources.Resources.ic_playlist_add_check_black_24dp
        Me.btnAsignar.Name = "btnAsignar"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        Me.Bar2.Visible = False
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnInsertarZona, Me.BarBtnEditarZona, Me.BarBtnBorrarZona, Me.BarBtnInsertarConcesion, Me.BarBtnEditarConcesion, Me.BarBtnBorrarConcesion, Me.btnPVInsertar, Me.btnPVEditar, Me.btnPVBorrar, Me.BarBtnInsertarRegion, Me.BarBtnEditarRegion, Me.BarBtnBorrarRegion, Me.BarButtonItem1, Me.BarCheckPVSplit, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.chkSplitTerritorio, Me.btnSplitsTerritorio, Me.chkSplitTerritorioAsig, Me.btnSplitsTerritorioAsig, Me.chkSplitTerritorioAsign, Me.BarBtnInsertarAM, Me.BarBtnEditarAM, Me.BarBtnBorrarAM})
        Me.BarManager1.MaxItemId = 45
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemCheckEdit1})
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(856, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 526)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(856, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 526)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(856, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 526)
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(743, 58)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(75, 23)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarBtnInsertarZona
        '
        Me.BarBtnInsertarZona.Caption = "Insertar"
        Me.BarBtnInsertarZona.Id = 17
        Me.BarBtnInsertarZona.Name = "BarBtnInsertarZona"
        '
        'BarBtnEditarZona
        '
        Me.BarBtnEditarZona.Caption = "Editar"
        Me.BarBtnEditarZona.Id = 18
        Me.BarBtnEditarZona.Name = "BarBtnEditarZona"
        '
        'BarBtnBorrarZona
        '
        Me.BarBtnBorrarZona.Caption = "Borrar"
        Me.BarBtnBorrarZona.Id = 19
        Me.BarBtnBorrarZona.Name = "BarBtnBorrarZona"
        '
        'BarBtnInsertarConcesion
        '
        Me.BarBtnInsertarConcesion.Caption = "Insertar"
        Me.BarBtnInsertarConcesion.Id = 20
        Me.BarBtnInsertarConcesion.Name = "BarBtnInsertarConcesion"
        '
        'BarBtnEditarConcesion
        '
        Me.BarBtnEditarConcesion.Caption = "Editar"
        Me.BarBtnEditarConcesion.Id = 21
        Me.BarBtnEditarConcesion.Name = "BarBtnEditarConcesion"
        '
        'BarBtnBorrarConcesion
        '
        Me.BarBtnBorrarConcesion.Caption = "Borrar"
        Me.BarBtnBorrarConcesion.Id = 22
        Me.BarBtnBorrarConcesion.Name = "BarBtnBorrarConcesion"
        '
        'btnPVInsertar
        '
        Me.btnPVInsertar.Caption = "Insertar"
        Me.btnPVInsertar.Id = 23
        Me.btnPVInsertar.Name = "btnPVInsertar"
        '
        'btnPVEditar
        '
        Me.btnPVEditar.Caption = "Editar"
        Me.btnPVEditar.Id = 24
        Me.btnPVEditar.Name = "btnPVEditar"
        '
        'btnPVBorrar
        '
        Me.btnPVBorrar.Caption = "Borrar"
        Me.btnPVBorrar.Id = 25
        Me.btnPVBorrar.Name = "btnPVBorrar"
        '
        'BarBtnInsertarRegion
        '
        Me.BarBtnInsertarRegion.Caption = "Insertar"
        Me.BarBtnInsertarRegion.Id = 26
        Me.BarBtnInsertarRegion.Name = "BarBtnInsertarRegion"
        '
        'BarBtnEditarRegion
        '
        Me.BarBtnEditarRegion.Caption = "Editar"
        Me.BarBtnEditarRegion.Id = 27
        Me.BarBtnEditarRegion.Name = "BarBtnEditarRegion"
        '
        'BarBtnBorrarRegion
        '
        Me.BarBtnBorrarRegion.Caption = "Borrar"
        Me.BarBtnBorrarRegion.Id = 28
        Me.BarBtnBorrarRegion.Name = "BarBtnBorrarRegion"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Mostrar Split Territorio"
        Me.BarButtonItem1.Id = 29
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarCheckPVSplit
        '
        Me.BarCheckPVSplit.Caption = "Mostrar Splits"
        Me.BarCheckPVSplit.Id = 30
        Me.BarCheckPVSplit.Name = "BarCheckPVSplit"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Editar"
        Me.BarButtonItem2.Id = 31
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Editar"
        Me.BarButtonItem3.Id = 32
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Editar"
        Me.BarButtonItem4.Id = 33
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'chkSplitTerritorio
        '
        Me.chkSplitTerritorio.Caption = "Mostrar Split"
        Me.chkSplitTerritorio.Id = 34
        Me.chkSplitTerritorio.Name = "chkSplitTerritorio"
        Me.chkSplitTerritorio.Tag = "Mostrar Split"
        '
        'btnSplitsTerritorio
        '
        Me.btnSplitsTerritorio.Caption = "Splits de territorio"
        Me.btnSplitsTerritorio.Id = 35
        Me.btnSplitsTerritorio.Name = "btnSplitsTerritorio"
        '
        'chkSplitTerritorioAsig
        '
        Me.chkSplitTerritorioAsig.Caption = "Mostrar Split"
        Me.chkSplitTerritorioAsig.Id = 37
        Me.chkSplitTerritorioAsig.Name = "chkSplitTerritorioAsig"
        '
        'btnSplitsTerritorioAsig
        '
        Me.btnSplitsTerritorioAsig.Caption = "Splits de territorio"
        Me.btnSplitsTerritorioAsig.Id = 38
        Me.btnSplitsTerritorioAsig.Name = "btnSplitsTerritorioAsig"
        '
        'chkSplitTerritorioAsign
        '
        Me.chkSplitTerritorioAsign.Caption = "Mostrar split"
        Me.chkSplitTerritorioAsign.Id = 39
        Me.chkSplitTerritorioAsign.Name = "chkSplitTerritorioAsign"
        Me.chkSplitTerritorioAsign.Tag = "Mostrar Split"
        '
        'BarBtnInsertarAM
        '
        Me.BarBtnInsertarAM.Caption = "Insertar"
        Me.BarBtnInsertarAM.Id = 42
        Me.BarBtnInsertarAM.Name = "BarBtnInsertarAM"
        '
        'BarBtnEditarAM
        '
        Me.BarBtnEditarAM.Caption = "Editar"
        Me.BarBtnEditarAM.Id = 43
        Me.BarBtnEditarAM.Name = "BarBtnEditarAM"
        '
        'BarBtnBorrarAM
        '
        Me.BarBtnBorrarAM.Caption = "Borrar"
        Me.BarBtnBorrarAM.Id = 44
        Me.BarBtnBorrarAM.Name = "BarBtnBorrarAM"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'frmMapaSeleccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DockPanel2)
        Me.Controls.Add(Me.DockDatos)
        Me.Controls.Add(Me.GCred)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.TileNavMapa)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMapaSeleccion"
        Me.Size = New System.Drawing.Size(856, 526)
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPushPin.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        Me.DockDatos.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.PanelDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel2.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.GCInstalacionPorRadio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCInstalacionPorRadio.ResumeLayout(False)
        Me.GCInstalacionPorRadio.PerformLayout()
        CType(Me.LookUpEditCP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinEditRadConducc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCBuscar.ResumeLayout(False)
        Me.GCBuscar.PerformLayout()
        CType(Me.LookUpEditCPFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lookUpEditMuniFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCred, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCred.ResumeLayout(False)
        CType(Me.GCAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAM.ResumeLayout(False)
        CType(Me.lstAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCPvs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCPvs.ResumeLayout(False)
        CType(Me.lstPv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCCon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCCon.ResumeLayout(False)
        CType(Me.lstConces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCZona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCZona.ResumeLayout(False)
        CType(Me.lstZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoDocumentsView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
