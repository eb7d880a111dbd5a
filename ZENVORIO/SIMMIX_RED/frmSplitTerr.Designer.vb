Namespace SIMMIX_RED
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSplitTerr
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplitTerr))
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.GCAsigFiltro = New DevExpress.XtraEditors.GroupControl()
        Me.txtAsigFiltro = New DevExpress.XtraEditors.TextEdit()
        Me.lblAsigFiltrar = New DevExpress.XtraEditors.LabelControl()
        Me.GCAsigCPs = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstCPs = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigMunicipios = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMunicipios = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCAsigProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.grGrid = New DevExpress.XtraGrid.GridControl()
        Me.gvGrid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemImageEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemImageComboBox3 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemPictureEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CheckEdit2 = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnSplit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grdSplitsTerr = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.grdPV = New DevExpress.XtraGrid.GridControl()
        Me.gvPV = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemImageEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemImageComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemPictureEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.grdTerritorio = New DevExpress.XtraGrid.GridControl()
        Me.gvTerritorio = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        CType(Me.GCAsigFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigFiltro.SuspendLayout()
        CType(Me.txtAsigFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigCPs.SuspendLayout()
        CType(Me.Dev_lstCPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigMunicipios.SuspendLayout()
        CType(Me.Dev_lstMunicipios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCAsigProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCAsigProvincias.SuspendLayout()
        CType(Me.Dev_lstProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.grGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSplitsTerr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdSplitsTerr.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.grdPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.grdTerritorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTerritorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GCAsigFiltro
        '
        Me.GCAsigFiltro.Controls.Add(Me.txtAsigFiltro)
        Me.GCAsigFiltro.Controls.Add(Me.lblAsigFiltrar)
        Me.GCAsigFiltro.Location = New System.Drawing.Point(9, 441)
        Me.GCAsigFiltro.Name = "GCAsigFiltro"
        Me.GCAsigFiltro.ShowCaption = False
        Me.GCAsigFiltro.Size = New System.Drawing.Size(203, 31)
        Me.GCAsigFiltro.TabIndex = 8
        Me.GCAsigFiltro.Text = "GroupControl1"
        '
        'txtAsigFiltro
        '
        Me.txtAsigFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAsigFiltro.Location = New System.Drawing.Point(83, 6)
        Me.txtAsigFiltro.Name = "txtAsigFiltro"
        Me.txtAsigFiltro.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtAsigFiltro.Size = New System.Drawing.Size(115, 20)
        Me.txtAsigFiltro.TabIndex = 3
        '
        'lblAsigFiltrar
        '
        Me.lblAsigFiltrar.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAsigFiltrar.Location = New System.Drawing.Point(5, 9)
        Me.lblAsigFiltrar.Name = "lblAsigFiltrar"
        Me.lblAsigFiltrar.Size = New System.Drawing.Size(59, 13)
        Me.lblAsigFiltrar.TabIndex = 2
        Me.lblAsigFiltrar.Text = "Filtrar por:"
        '
        'GCAsigCPs
        '
        Me.GCAsigCPs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GCAsigCPs.Controls.Add(Me.Dev_lstCPs)
        Me.GCAsigCPs.Location = New System.Drawing.Point(9, 481)
        Me.GCAsigCPs.Name = "GCAsigCPs"
        Me.GCAsigCPs.Size = New System.Drawing.Size(203, 197)
        Me.GCAsigCPs.TabIndex = 7
        Me.GCAsigCPs.Text = "Códigos Postales"
        '
        'Dev_lstCPs
        '
        Me.Dev_lstCPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstCPs.Location = New System.Drawing.Point(2, 20)
        Me.Dev_lstCPs.Name = "Dev_lstCPs"
        Me.Dev_lstCPs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstCPs.Size = New System.Drawing.Size(199, 175)
        Me.Dev_lstCPs.TabIndex = 0
        '
        'GCAsigMunicipios
        '
        Me.GCAsigMunicipios.Controls.Add(Me.Dev_lstMunicipios)
        Me.GCAsigMunicipios.Location = New System.Drawing.Point(7, 262)
        Me.GCAsigMunicipios.Name = "GCAsigMunicipios"
        Me.GCAsigMunicipios.Size = New System.Drawing.Size(203, 175)
        Me.GCAsigMunicipios.TabIndex = 6
        Me.GCAsigMunicipios.Text = "Municipios"
        '
        'Dev_lstMunicipios
        '
        Me.Dev_lstMunicipios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMunicipios.Location = New System.Drawing.Point(2, 20)
        Me.Dev_lstMunicipios.Name = "Dev_lstMunicipios"
        Me.Dev_lstMunicipios.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMunicipios.Size = New System.Drawing.Size(199, 153)
        Me.Dev_lstMunicipios.TabIndex = 0
        '
        'GCAsigProvincias
        '
        Me.GCAsigProvincias.Controls.Add(Me.Dev_lstProvincias)
        Me.GCAsigProvincias.Location = New System.Drawing.Point(7, 42)
        Me.GCAsigProvincias.Name = "GCAsigProvincias"
        Me.GCAsigProvincias.Size = New System.Drawing.Size(203, 210)
        Me.GCAsigProvincias.TabIndex = 5
        Me.GCAsigProvincias.Text = "Provincias"
        '
        'Dev_lstProvincias
        '
        Me.Dev_lstProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstProvincias.Location = New System.Drawing.Point(2, 20)
        Me.Dev_lstProvincias.Name = "Dev_lstProvincias"
        Me.Dev_lstProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstProvincias.Size = New System.Drawing.Size(199, 188)
        Me.Dev_lstProvincias.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Controls.Add(Me.grGrid)
        Me.GroupControl1.Controls.Add(Me.CheckEdit2)
        Me.GroupControl1.Controls.Add(Me.CheckEdit1)
        Me.GroupControl1.Location = New System.Drawing.Point(214, 42)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(653, 636)
        Me.GroupControl1.TabIndex = 73
        Me.GroupControl1.Text = "Puntos de Venta en la provincia"
        '
        'grGrid
        '
        Me.grGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grGrid.Location = New System.Drawing.Point(2, 20)
        Me.grGrid.MainView = Me.gvGrid
        Me.grGrid.Name = "grGrid"
        Me.grGrid.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit2, Me.RepositoryItemImageComboBox3, Me.RepositoryItemPictureEdit2, Me.RepositoryItemCheckEdit1})
        Me.grGrid.Size = New System.Drawing.Size(649, 614)
        Me.grGrid.TabIndex = 84
        Me.grGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGrid})
        '
        'gvGrid
        '
        Me.gvGrid.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvGrid.GridControl = Me.grGrid
        Me.gvGrid.Name = "gvGrid"
        Me.gvGrid.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvGrid.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvGrid.OptionsCustomization.AllowGroup = False
        Me.gvGrid.OptionsCustomization.AllowRowSizing = True
        Me.gvGrid.OptionsSelection.MultiSelect = True
        Me.gvGrid.OptionsView.ShowGroupPanel = False
        '
        'RepositoryItemImageEdit2
        '
        Me.RepositoryItemImageEdit2.AutoHeight = False
        Me.RepositoryItemImageEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageEdit2.Name = "RepositoryItemImageEdit2"
        '
        'RepositoryItemImageComboBox3
        '
        Me.RepositoryItemImageComboBox3.AutoHeight = False
        Me.RepositoryItemImageComboBox3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageComboBox3.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageComboBox3.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", False, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", True, 1)})
        Me.RepositoryItemImageComboBox3.Name = "RepositoryItemImageComboBox3"
        '
        'RepositoryItemPictureEdit2
        '
        Me.RepositoryItemPictureEdit2.Name = "RepositoryItemPictureEdit2"
        Me.RepositoryItemPictureEdit2.ZoomAccelerationFactor = 1.0R
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'CheckEdit2
        '
        Me.CheckEdit2.Location = New System.Drawing.Point(579, 0)
        Me.CheckEdit2.Name = "CheckEdit2"
        Me.CheckEdit2.Properties.Caption = "Check all"
        Me.CheckEdit2.Size = New System.Drawing.Size(74, 19)
        Me.CheckEdit2.TabIndex = 83
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(400, 0)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "Mostrar todas las instalaciones"
        Me.CheckEdit1.Size = New System.Drawing.Size(170, 19)
        Me.CheckEdit1.TabIndex = 74
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnSplit})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 1
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnSplit)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnSplit
        '
        Me.BtnSplit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtnSplit.Caption = "Asignar Splits"
        Me.BtnSplit.Glyph = CType(resources.GetObject("BtnSplit.Glyph"), System.Drawing.Image)
        Me.BtnSplit.Id = 0
        Me.BtnSplit.Name = "BtnSplit"
        Me.BtnSplit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(868, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 691)
        Me.barDockControlBottom.Size = New System.Drawing.Size(868, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 660)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(868, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 660)
        '
        'grdSplitsTerr
        '
        Me.grdSplitsTerr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSplitsTerr.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.grdSplitsTerr.AppearanceCaption.Options.UseFont = True
        Me.grdSplitsTerr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.grdSplitsTerr.Controls.Add(Me.SimpleButton2)
        Me.grdSplitsTerr.Controls.Add(Me.SimpleButton1)
        Me.grdSplitsTerr.Controls.Add(Me.GroupControl4)
        Me.grdSplitsTerr.Controls.Add(Me.GroupControl3)
        Me.grdSplitsTerr.Location = New System.Drawing.Point(1, 42)
        Me.grdSplitsTerr.Name = "grdSplitsTerr"
        Me.grdSplitsTerr.Size = New System.Drawing.Size(867, 652)
        Me.grdSplitsTerr.TabIndex = 89
        Me.grdSplitsTerr.Text = "Asignación de split de territorio   "
        Me.grdSplitsTerr.Visible = False
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButton2.Location = New System.Drawing.Point(783, 621)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(47, 23)
        Me.SimpleButton2.TabIndex = 89
        Me.SimpleButton2.Text = "Cancel"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButton1.Location = New System.Drawing.Point(730, 621)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(47, 23)
        Me.SimpleButton1.TabIndex = 88
        Me.SimpleButton1.Text = "Ok"
        '
        'GroupControl4
        '
        Me.GroupControl4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl4.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.GroupControl4.AppearanceCaption.Options.UseFont = True
        Me.GroupControl4.Controls.Add(Me.grdPV)
        Me.GroupControl4.Location = New System.Drawing.Point(15, 427)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(838, 188)
        Me.GroupControl4.TabIndex = 87
        Me.GroupControl4.Text = "% de asignación a puntos de venta     (suma = 100%)"
        '
        'grdPV
        '
        Me.grdPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPV.Location = New System.Drawing.Point(2, 23)
        Me.grdPV.MainView = Me.gvPV
        Me.grdPV.Name = "grdPV"
        Me.grdPV.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit3, Me.RepositoryItemImageComboBox2, Me.RepositoryItemPictureEdit3, Me.RepositoryItemCheckEdit3})
        Me.grdPV.Size = New System.Drawing.Size(834, 163)
        Me.grdPV.TabIndex = 85
        Me.grdPV.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPV})
        '
        'gvPV
        '
        Me.gvPV.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvPV.GridControl = Me.grdPV
        Me.gvPV.Name = "gvPV"
        Me.gvPV.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvPV.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvPV.OptionsCustomization.AllowGroup = False
        Me.gvPV.OptionsCustomization.AllowRowSizing = True
        Me.gvPV.OptionsSelection.MultiSelect = True
        Me.gvPV.OptionsView.ColumnAutoWidth = False
        Me.gvPV.OptionsView.ShowGroupPanel = False
        '
        'RepositoryItemImageEdit3
        '
        Me.RepositoryItemImageEdit3.AutoHeight = False
        Me.RepositoryItemImageEdit3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject3, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageEdit3.Name = "RepositoryItemImageEdit3"
        '
        'RepositoryItemImageComboBox2
        '
        Me.RepositoryItemImageComboBox2.AutoHeight = False
        Me.RepositoryItemImageComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject4, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageComboBox2.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageComboBox2.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", False, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", True, 1)})
        Me.RepositoryItemImageComboBox2.Name = "RepositoryItemImageComboBox2"
        '
        'RepositoryItemPictureEdit3
        '
        Me.RepositoryItemPictureEdit3.Name = "RepositoryItemPictureEdit3"
        Me.RepositoryItemPictureEdit3.ZoomAccelerationFactor = 1.0R
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'GroupControl3
        '
        Me.GroupControl3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.Controls.Add(Me.grdTerritorio)
        Me.GroupControl3.Location = New System.Drawing.Point(13, 36)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(842, 385)
        Me.GroupControl3.TabIndex = 86
        Me.GroupControl3.Text = "Territorio afectado"
        '
        'grdTerritorio
        '
        Me.grdTerritorio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTerritorio.Location = New System.Drawing.Point(2, 23)
        Me.grdTerritorio.MainView = Me.gvTerritorio
        Me.grdTerritorio.Name = "grdTerritorio"
        Me.grdTerritorio.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemImageComboBox1, Me.RepositoryItemPictureEdit1, Me.RepositoryItemCheckEdit2})
        Me.grdTerritorio.Size = New System.Drawing.Size(838, 360)
        Me.grdTerritorio.TabIndex = 74
        Me.grdTerritorio.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTerritorio})
        '
        'gvTerritorio
        '
        Me.gvTerritorio.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvTerritorio.GridControl = Me.grdTerritorio
        Me.gvTerritorio.Name = "gvTerritorio"
        Me.gvTerritorio.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTerritorio.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTerritorio.OptionsCustomization.AllowGroup = False
        Me.gvTerritorio.OptionsCustomization.AllowRowSizing = True
        Me.gvTerritorio.OptionsSelection.MultiSelect = True
        Me.gvTerritorio.OptionsView.ColumnAutoWidth = False
        Me.gvTerritorio.OptionsView.ShowGroupPanel = False
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'RepositoryItemImageComboBox1
        '
        Me.RepositoryItemImageComboBox1.AutoHeight = False
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject6, "", Nothing, Nothing, True)})
        Me.RepositoryItemImageComboBox1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageComboBox1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", False, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", True, 1)})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        Me.RepositoryItemPictureEdit1.ZoomAccelerationFactor = 1.0R
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'frmSplitTerr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 691)
        Me.Controls.Add(Me.grdSplitsTerr)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GCAsigFiltro)
        Me.Controls.Add(Me.GCAsigCPs)
        Me.Controls.Add(Me.GCAsigMunicipios)
        Me.Controls.Add(Me.GCAsigProvincias)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(884, 729)
        Me.Name = "frmSplitTerr"
        Me.Text = "Split de territorios"
        CType(Me.GCAsigFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigFiltro.ResumeLayout(False)
        Me.GCAsigFiltro.PerformLayout()
        CType(Me.txtAsigFiltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigCPs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigCPs.ResumeLayout(False)
        CType(Me.Dev_lstCPs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigMunicipios.ResumeLayout(False)
        CType(Me.Dev_lstMunicipios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCAsigProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCAsigProvincias.ResumeLayout(False)
        CType(Me.Dev_lstProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.grGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSplitsTerr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdSplitsTerr.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        CType(Me.grdPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.grdTerritorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTerritorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GCAsigFiltro As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAsigFiltro As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAsigFiltrar As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GCAsigCPs As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstCPs As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigMunicipios As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMunicipios As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCAsigProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGrid As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemImageEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemImageComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemPictureEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents grdSplitsTerr As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grdPV As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvPV As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemImageEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemImageComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemPictureEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grdTerritorio As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTerritorio As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
End Namespace
