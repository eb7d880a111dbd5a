Namespace SIMMIX_SEG
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSegmentacion2
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSegmentacion2))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BgW = New System.ComponentModel.BackgroundWorker()
        Me.Dev_DockTab = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabCliente = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.grdCliente = New DevExpress.XtraGrid.GridControl()
        Me.gvCliente = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCSubSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstSubSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GCMercado = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_lstMercado = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_Gb1 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_BtnUpdate = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_BtnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Cont2 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_TxtNombre = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb1Nombre = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_Cont1 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_TxtN = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb1Num = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_Gb2 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_BtnBusSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnCancelarEI = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_BtnImpSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnExpSeg = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_Pb = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Dev_Cont3 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_txtRuta = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblGb2Ruta = New DevExpress.XtraEditors.LabelControl()
        Me.BarChkTodas = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarchkMostrarMezclados = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarBtnImprimir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnEditarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnBorrarSubseg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnInsertarSeg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnElegirSeg = New DevExpress.XtraBars.BarSubItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.navSegmentacion = New DevExpress.XtraBars.Navigation.NavButton()
        Me.navImprimir = New DevExpress.XtraBars.Navigation.NavButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.chkTodas_new = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_unirfilas = New DevExpress.XtraEditors.CheckEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_DockTab.SuspendLayout()
        Me.Dev_TabCliente.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.grdCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCSubSegmento.SuspendLayout()
        CType(Me.Dev_lstSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCSegmento.SuspendLayout()
        CType(Me.Dev_lstSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCMercado.SuspendLayout()
        CType(Me.Dev_lstMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Gb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Gb1.SuspendLayout()
        CType(Me.Dev_Cont2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont2.SuspendLayout()
        CType(Me.Dev_TxtNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont1.SuspendLayout()
        CType(Me.Dev_TxtN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Gb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Gb2.SuspendLayout()
        CType(Me.Dev_Pb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_Cont3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_Cont3.SuspendLayout()
        CType(Me.Dev_txtRuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTodas_new.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_unirfilas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'BgW
        '
        Me.BgW.WorkerReportsProgress = True
        Me.BgW.WorkerSupportsCancellation = True
        '
        'Dev_DockTab
        '
        Me.Dev_DockTab.Location = New System.Drawing.Point(0, 57)
        Me.Dev_DockTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_DockTab.Name = "Dev_DockTab"
        Me.Dev_DockTab.SelectedTabPage = Me.Dev_TabCliente
        Me.Dev_DockTab.Size = New System.Drawing.Size(1069, 804)
        Me.Dev_DockTab.TabIndex = 123
        Me.Dev_DockTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabCliente})
        '
        'Dev_TabCliente
        '
        Me.Dev_TabCliente.Controls.Add(Me.PanelControl1)
        Me.Dev_TabCliente.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TabCliente.Name = "Dev_TabCliente"
        Me.Dev_TabCliente.Size = New System.Drawing.Size(1067, 774)
        Me.Dev_TabCliente.Text = "Nombre de la segmentación actual"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.grdCliente)
        Me.PanelControl1.Controls.Add(Me.GCSubSegmento)
        Me.PanelControl1.Controls.Add(Me.GCSegmento)
        Me.PanelControl1.Controls.Add(Me.GCMercado)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1067, 774)
        Me.PanelControl1.TabIndex = 0
        '
        'grdCliente
        '
        Me.grdCliente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCliente.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCliente.Location = New System.Drawing.Point(213, 15)
        Me.grdCliente.MainView = Me.gvCliente
        Me.grdCliente.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCliente.Name = "grdCliente"
        Me.grdCliente.Size = New System.Drawing.Size(845, 752)
        Me.grdCliente.TabIndex = 42
        Me.grdCliente.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCliente})
        '
        'gvCliente
        '
        Me.gvCliente.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.gvCliente.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvCliente.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.gvCliente.Appearance.ViewCaption.Options.UseBackColor = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseFont = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseForeColor = True
        Me.gvCliente.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.gvCliente.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gvCliente.DetailHeight = 431
        Me.gvCliente.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvCliente.GridControl = Me.grdCliente
        Me.gvCliente.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvCliente.Name = "gvCliente"
        Me.gvCliente.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsBehavior.Editable = False
        Me.gvCliente.OptionsBehavior.ReadOnly = True
        Me.gvCliente.OptionsCustomization.AllowRowSizing = True
        Me.gvCliente.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCliente.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvCliente.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvCliente.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvCliente.OptionsSelection.UseIndicatorForSelection = False
        Me.gvCliente.OptionsView.AllowCellMerge = True
        Me.gvCliente.OptionsView.ColumnAutoWidth = False
        Me.gvCliente.OptionsView.ShowGroupPanel = False
        Me.gvCliente.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCliente.OptionsView.ShowViewCaption = True
        '
        'GCSubSegmento
        '
        Me.GCSubSegmento.Controls.Add(Me.Dev_lstSubSegmento)
        Me.GCSubSegmento.Location = New System.Drawing.Point(9, 463)
        Me.GCSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCSubSegmento.Name = "GCSubSegmento"
        Me.GCSubSegmento.Size = New System.Drawing.Size(197, 234)
        Me.GCSubSegmento.TabIndex = 6
        Me.GCSubSegmento.Text = "Sub Segmento"
        '
        'Dev_lstSubSegmento
        '
        Me.Dev_lstSubSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstSubSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstSubSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstSubSegmento.Name = "Dev_lstSubSegmento"
        Me.Dev_lstSubSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstSubSegmento.Size = New System.Drawing.Size(193, 204)
        Me.Dev_lstSubSegmento.TabIndex = 0
        '
        'GCSegmento
        '
        Me.GCSegmento.Controls.Add(Me.Dev_lstSegmento)
        Me.GCSegmento.Location = New System.Drawing.Point(9, 239)
        Me.GCSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCSegmento.Name = "GCSegmento"
        Me.GCSegmento.Size = New System.Drawing.Size(197, 217)
        Me.GCSegmento.TabIndex = 5
        Me.GCSegmento.Text = "Segmento"
        '
        'Dev_lstSegmento
        '
        Me.Dev_lstSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstSegmento.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstSegmento.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstSegmento.Name = "Dev_lstSegmento"
        Me.Dev_lstSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstSegmento.Size = New System.Drawing.Size(193, 187)
        Me.Dev_lstSegmento.TabIndex = 0
        '
        'GCMercado
        '
        Me.GCMercado.Controls.Add(Me.Dev_lstMercado)
        Me.GCMercado.Location = New System.Drawing.Point(9, 15)
        Me.GCMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GCMercado.Name = "GCMercado"
        Me.GCMercado.Size = New System.Drawing.Size(197, 217)
        Me.GCMercado.TabIndex = 4
        Me.GCMercado.Text = "Mercado"
        '
        'Dev_lstMercado
        '
        Me.Dev_lstMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMercado.Location = New System.Drawing.Point(2, 28)
        Me.Dev_lstMercado.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lstMercado.Name = "Dev_lstMercado"
        Me.Dev_lstMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMercado.Size = New System.Drawing.Size(193, 187)
        Me.Dev_lstMercado.TabIndex = 0
        '
        'Dev_Gb1
        '
        Me.Dev_Gb1.Controls.Add(Me.Dev_BtnUpdate)
        Me.Dev_Gb1.Controls.Add(Me.Dev_BtnCancelar)
        Me.Dev_Gb1.Controls.Add(Me.Dev_Cont2)
        Me.Dev_Gb1.Controls.Add(Me.Dev_Cont1)
        Me.Dev_Gb1.Location = New System.Drawing.Point(642, 298)
        Me.Dev_Gb1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Gb1.Name = "Dev_Gb1"
        Me.Dev_Gb1.Size = New System.Drawing.Size(406, 207)
        Me.Dev_Gb1.TabIndex = 124
        Me.Dev_Gb1.Text = "Nuevo segmento o editar"
        '
        'Dev_BtnUpdate
        '
        Me.Dev_BtnUpdate.Location = New System.Drawing.Point(320, 162)
        Me.Dev_BtnUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnUpdate.Name = "Dev_BtnUpdate"
        Me.Dev_BtnUpdate.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnUpdate.TabIndex = 3
        Me.Dev_BtnUpdate.Text = "Aceptar"
        '
        'Dev_BtnCancelar
        '
        Me.Dev_BtnCancelar.Location = New System.Drawing.Point(238, 162)
        Me.Dev_BtnCancelar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnCancelar.Name = "Dev_BtnCancelar"
        Me.Dev_BtnCancelar.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnCancelar.TabIndex = 2
        Me.Dev_BtnCancelar.Text = "Cancelar"
        '
        'Dev_Cont2
        '
        Me.Dev_Cont2.Controls.Add(Me.Dev_TxtNombre)
        Me.Dev_Cont2.Controls.Add(Me.Dev_lblGb1Nombre)
        Me.Dev_Cont2.Location = New System.Drawing.Point(12, 100)
        Me.Dev_Cont2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont2.Name = "Dev_Cont2"
        Me.Dev_Cont2.ShowCaption = False
        Me.Dev_Cont2.Size = New System.Drawing.Size(383, 38)
        Me.Dev_Cont2.TabIndex = 1
        Me.Dev_Cont2.Text = "GroupControl1"
        '
        'Dev_TxtNombre
        '
        Me.Dev_TxtNombre.Location = New System.Drawing.Point(97, 7)
        Me.Dev_TxtNombre.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TxtNombre.Name = "Dev_TxtNombre"
        Me.Dev_TxtNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Dev_TxtNombre.Size = New System.Drawing.Size(278, 22)
        Me.Dev_TxtNombre.TabIndex = 3
        '
        'Dev_lblGb1Nombre
        '
        Me.Dev_lblGb1Nombre.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb1Nombre.Appearance.Options.UseFont = True
        Me.Dev_lblGb1Nombre.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb1Nombre.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb1Nombre.Name = "Dev_lblGb1Nombre"
        Me.Dev_lblGb1Nombre.Size = New System.Drawing.Size(61, 17)
        Me.Dev_lblGb1Nombre.TabIndex = 2
        Me.Dev_lblGb1Nombre.Text = "Nombre:"
        '
        'Dev_Cont1
        '
        Me.Dev_Cont1.Controls.Add(Me.Dev_TxtN)
        Me.Dev_Cont1.Controls.Add(Me.Dev_lblGb1Num)
        Me.Dev_Cont1.Location = New System.Drawing.Point(12, 54)
        Me.Dev_Cont1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont1.Name = "Dev_Cont1"
        Me.Dev_Cont1.ShowCaption = False
        Me.Dev_Cont1.Size = New System.Drawing.Size(383, 38)
        Me.Dev_Cont1.TabIndex = 0
        Me.Dev_Cont1.Text = "GroupControl1"
        '
        'Dev_TxtN
        '
        Me.Dev_TxtN.Location = New System.Drawing.Point(97, 7)
        Me.Dev_TxtN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_TxtN.Name = "Dev_TxtN"
        Me.Dev_TxtN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Dev_TxtN.Size = New System.Drawing.Size(278, 22)
        Me.Dev_TxtN.TabIndex = 3
        '
        'Dev_lblGb1Num
        '
        Me.Dev_lblGb1Num.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb1Num.Appearance.Options.UseFont = True
        Me.Dev_lblGb1Num.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb1Num.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb1Num.Name = "Dev_lblGb1Num"
        Me.Dev_lblGb1Num.Size = New System.Drawing.Size(24, 17)
        Me.Dev_lblGb1Num.TabIndex = 2
        Me.Dev_lblGb1Num.Text = "Nº:"
        '
        'Dev_Gb2
        '
        Me.Dev_Gb2.Controls.Add(Me.Dev_BtnBusSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_btnCancelarEI)
        Me.Dev_Gb2.Controls.Add(Me.Dev_BtnImpSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_btnExpSeg)
        Me.Dev_Gb2.Controls.Add(Me.Dev_Pb)
        Me.Dev_Gb2.Controls.Add(Me.Dev_Cont3)
        Me.Dev_Gb2.Location = New System.Drawing.Point(642, 567)
        Me.Dev_Gb2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Gb2.Name = "Dev_Gb2"
        Me.Dev_Gb2.Size = New System.Drawing.Size(406, 178)
        Me.Dev_Gb2.TabIndex = 125
        Me.Dev_Gb2.Text = "Exportar / Importar Segmentación"
        '
        'Dev_BtnBusSeg
        '
        Me.Dev_BtnBusSeg.Location = New System.Drawing.Point(239, 138)
        Me.Dev_BtnBusSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnBusSeg.Name = "Dev_BtnBusSeg"
        Me.Dev_BtnBusSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnBusSeg.TabIndex = 4
        Me.Dev_BtnBusSeg.Text = "Buscar..."
        '
        'Dev_btnCancelarEI
        '
        Me.Dev_btnCancelarEI.Location = New System.Drawing.Point(157, 138)
        Me.Dev_btnCancelarEI.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnCancelarEI.Name = "Dev_btnCancelarEI"
        Me.Dev_btnCancelarEI.Size = New System.Drawing.Size(75, 28)
        Me.Dev_btnCancelarEI.TabIndex = 3
        Me.Dev_btnCancelarEI.Text = "Cancelar"
        '
        'Dev_BtnImpSeg
        '
        Me.Dev_BtnImpSeg.Location = New System.Drawing.Point(321, 138)
        Me.Dev_BtnImpSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_BtnImpSeg.Name = "Dev_BtnImpSeg"
        Me.Dev_BtnImpSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_BtnImpSeg.TabIndex = 5
        Me.Dev_BtnImpSeg.Text = "Importar"
        '
        'Dev_btnExpSeg
        '
        Me.Dev_btnExpSeg.Location = New System.Drawing.Point(321, 138)
        Me.Dev_btnExpSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnExpSeg.Name = "Dev_btnExpSeg"
        Me.Dev_btnExpSeg.Size = New System.Drawing.Size(75, 28)
        Me.Dev_btnExpSeg.TabIndex = 7
        Me.Dev_btnExpSeg.Text = "Exportar"
        '
        'Dev_Pb
        '
        Me.Dev_Pb.Location = New System.Drawing.Point(7, 110)
        Me.Dev_Pb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Pb.Name = "Dev_Pb"
        Me.Dev_Pb.Size = New System.Drawing.Size(388, 22)
        Me.Dev_Pb.TabIndex = 6
        Me.Dev_Pb.Visible = False
        '
        'Dev_Cont3
        '
        Me.Dev_Cont3.Controls.Add(Me.Dev_txtRuta)
        Me.Dev_Cont3.Controls.Add(Me.Dev_lblGb2Ruta)
        Me.Dev_Cont3.Location = New System.Drawing.Point(7, 38)
        Me.Dev_Cont3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_Cont3.Name = "Dev_Cont3"
        Me.Dev_Cont3.ShowCaption = False
        Me.Dev_Cont3.Size = New System.Drawing.Size(388, 74)
        Me.Dev_Cont3.TabIndex = 1
        Me.Dev_Cont3.Text = "GroupControl1"
        '
        'Dev_txtRuta
        '
        Me.Dev_txtRuta.Location = New System.Drawing.Point(6, 39)
        Me.Dev_txtRuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtRuta.Name = "Dev_txtRuta"
        Me.Dev_txtRuta.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.Dev_txtRuta.Size = New System.Drawing.Size(377, 22)
        Me.Dev_txtRuta.TabIndex = 3
        '
        'Dev_lblGb2Ruta
        '
        Me.Dev_lblGb2Ruta.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb2Ruta.Appearance.Options.UseFont = True
        Me.Dev_lblGb2Ruta.Location = New System.Drawing.Point(6, 11)
        Me.Dev_lblGb2Ruta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_lblGb2Ruta.Name = "Dev_lblGb2Ruta"
        Me.Dev_lblGb2Ruta.Size = New System.Drawing.Size(113, 17)
        Me.Dev_lblGb2Ruta.TabIndex = 2
        Me.Dev_lblGb2Ruta.Text = "Ruta del fichero:"
        '
        'BarChkTodas
        '
        Me.BarChkTodas.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarChkTodas.Caption = "Todas"
        Me.BarChkTodas.Edit = Me.RepositoryItemCheckEdit2
        Me.BarChkTodas.EditWidth = 20
        Me.BarChkTodas.Id = 22
        Me.BarChkTodas.Name = "BarChkTodas"
        Me.BarChkTodas.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem1.Text = "Mostrar Todas"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mostrar todas las versiones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en el grid de datos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem3.LeftIndent = 6
        ToolTipTitleItem3.Text = "                                  Simmix"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem3)
        Me.BarChkTodas.SuperTip = SuperToolTip1
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Caption = ""
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        Me.RepositoryItemCheckEdit2.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'BarchkMostrarMezclados
        '
        Me.BarchkMostrarMezclados.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarchkMostrarMezclados.Caption = "Unir filas"
        Me.BarchkMostrarMezclados.Edit = Me.RepositoryItemCheckEdit3
        Me.BarchkMostrarMezclados.EditWidth = 20
        Me.BarchkMostrarMezclados.Id = 44
        Me.BarchkMostrarMezclados.Name = "BarchkMostrarMezclados"
        Me.BarchkMostrarMezclados.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem2.Text = "Unir filas"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mostrar las filas del grid sin " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mostrar duplicados por columna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "                                          Simmix"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem5)
        Me.BarchkMostrarMezclados.SuperTip = SuperToolTip2
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.Caption = ""
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        Me.RepositoryItemCheckEdit3.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1069, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 863)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1069, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 863)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1069, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 863)
        '
        'BarBtnImprimir
        '
        Me.BarBtnImprimir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBtnImprimir.Id = 11
        Me.BarBtnImprimir.ImageOptions.Image = My.Resources.Resources.printer
        Me.BarBtnImprimir.Name = "BarBtnImprimir"
        ToolTipTitleItem4.Appearance.Image = My.Resources.Resources.printer
        ToolTipTitleItem4.Appearance.Options.UseImage = True
        ToolTipTitleItem4.ImageOptions.Image = My.Resources.Resources.printer
        ToolTipTitleItem4.Text = "Imprimir"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "           Exportar o Imprimir " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "grid de datos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "                              Simmix"
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.BarBtnImprimir.SuperTip = SuperToolTip3
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Insertar segmento..."
        Me.BarButtonItem2.Id = 34
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarBtnEditarSeg
        '
        Me.BarBtnEditarSeg.Caption = "Editar segmento..."
        Me.BarBtnEditarSeg.Id = 36
        Me.BarBtnEditarSeg.Name = "BarBtnEditarSeg"
        '
        'BarBtnBorrarSeg
        '
        Me.BarBtnBorrarSeg.Caption = "Borrar segmento..."
        Me.BarBtnBorrarSeg.Id = 37
        Me.BarBtnBorrarSeg.Name = "BarBtnBorrarSeg"
        '
        'BarBtnInsertarSubseg
        '
        Me.BarBtnInsertarSubseg.Caption = "Insertar subsegmento..."
        Me.BarBtnInsertarSubseg.Id = 38
        Me.BarBtnInsertarSubseg.Name = "BarBtnInsertarSubseg"
        '
        'BarBtnEditarSubseg
        '
        Me.BarBtnEditarSubseg.Caption = "Editar subsegmento..."
        Me.BarBtnEditarSubseg.Id = 39
        Me.BarBtnEditarSubseg.Name = "BarBtnEditarSubseg"
        '
        'BarBtnBorrarSubseg
        '
        Me.BarBtnBorrarSubseg.Caption = "Borrar subsegmento..."
        Me.BarBtnBorrarSubseg.Id = 40
        Me.BarBtnBorrarSubseg.Name = "BarBtnBorrarSubseg"
        '
        'BarBtnInsertarSeg
        '
        Me.BarBtnInsertarSeg.Caption = "Insertar segmento..."
        Me.BarBtnInsertarSeg.Id = 42
        Me.BarBtnInsertarSeg.Name = "BarBtnInsertarSeg"
        '
        'BarBtnElegirSeg
        '
        Me.BarBtnElegirSeg.Caption = "Elegir Segmentación"
        Me.BarBtnElegirSeg.Id = 43
        Me.BarBtnElegirSeg.ImageOptions.Image = CType(resources.GetObject("BarBtnElegirSeg.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnElegirSeg.Name = "BarBtnElegirSeg"
        Me.BarBtnElegirSeg.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem7.Text = "Asignar"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "           Traspasar versiones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "entre subsegmentos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "                                 Simmix"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.BarBtnElegirSeg.SuperTip = SuperToolTip4
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "BarStaticItem2"
        Me.BarStaticItem2.Id = 46
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "BarStaticItem3"
        Me.BarStaticItem3.Id = 47
        Me.BarStaticItem3.Name = "BarStaticItem3"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "     "
        Me.BarStaticItem1.Id = 19
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'TileNavPane1
        '
        Me.TileNavPane1.AllowGlyphSkinning = True
        Me.TileNavPane1.Buttons.Add(Me.navSegmentacion)
        Me.TileNavPane1.Buttons.Add(Me.navImprimir)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 0)
        Me.TileNavPane1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(1069, 49)
        Me.TileNavPane1.TabIndex = 130
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'navSegmentacion
        '
        Me.navSegmentacion.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.navSegmentacion.Caption = "Elegir Segmentación"
        Me.navSegmentacion.ImageOptions.Image = CType(resources.GetObject("navSegmentacion.ImageOptions.Image"), System.Drawing.Image)
        Me.navSegmentacion.Name = "navSegmentacion"
        '
        'navImprimir
        '
        Me.navImprimir.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.navImprimir.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.navImprimir.ImageOptions.Image = CType(resources.GetObject("navImprimir.ImageOptions.Image"), System.Drawing.Image)
        Me.navImprimir.Name = "navImprimir"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnImprimir, Me.BarChkTodas, Me.BarButtonItem2, Me.BarBtnEditarSeg, Me.BarBtnBorrarSeg, Me.BarBtnInsertarSubseg, Me.BarBtnEditarSubseg, Me.BarBtnBorrarSubseg, Me.BarBtnInsertarSeg, Me.BarBtnElegirSeg, Me.BarchkMostrarMezclados, Me.BarStaticItem2, Me.BarStaticItem3})
        Me.BarManager1.MaxItemId = 48
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3})
        '
        'chkTodas_new
        '
        Me.chkTodas_new.Location = New System.Drawing.Point(883, 59)
        Me.chkTodas_new.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTodas_new.MenuManager = Me.BarManager1
        Me.chkTodas_new.Name = "chkTodas_new"
        Me.chkTodas_new.Properties.Caption = "Todas"
        Me.chkTodas_new.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkTodas_new.Size = New System.Drawing.Size(65, 24)
        Me.chkTodas_new.TabIndex = 135
        '
        'chk_unirfilas
        '
        Me.chk_unirfilas.Location = New System.Drawing.Point(978, 59)
        Me.chk_unirfilas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chk_unirfilas.MenuManager = Me.BarManager1
        Me.chk_unirfilas.Name = "chk_unirfilas"
        Me.chk_unirfilas.Properties.Caption = "Unir filas"
        Me.chk_unirfilas.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chk_unirfilas.Size = New System.Drawing.Size(82, 24)
        Me.chk_unirfilas.TabIndex = 140
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'frmSegmentacion2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1069, 863)
        Me.Controls.Add(Me.chk_unirfilas)
        Me.Controls.Add(Me.chkTodas_new)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Controls.Add(Me.Dev_DockTab)
        Me.Controls.Add(Me.Dev_Gb1)
        Me.Controls.Add(Me.Dev_Gb2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmSegmentacion2.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmSegmentacion2.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSegmentacion2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Segmentación"
        CType(Me.Dev_DockTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_DockTab.ResumeLayout(False)
        Me.Dev_TabCliente.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.grdCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCSubSegmento.ResumeLayout(False)
        CType(Me.Dev_lstSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCSegmento.ResumeLayout(False)
        CType(Me.Dev_lstSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCMercado.ResumeLayout(False)
        CType(Me.Dev_lstMercado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Gb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Gb1.ResumeLayout(False)
        CType(Me.Dev_Cont2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont2.ResumeLayout(False)
        Me.Dev_Cont2.PerformLayout()
        CType(Me.Dev_TxtNombre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Cont1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont1.ResumeLayout(False)
        Me.Dev_Cont1.PerformLayout()
        CType(Me.Dev_TxtN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Gb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Gb2.ResumeLayout(False)
        CType(Me.Dev_Pb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_Cont3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Cont3.ResumeLayout(False)
        Me.Dev_Cont3.PerformLayout()
        CType(Me.Dev_txtRuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTodas_new.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_unirfilas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BgW As System.ComponentModel.BackgroundWorker
    Friend WithEvents Dev_DockTab As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_TabCliente As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GCMercado As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstMercado As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GCSubSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstSubSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GCSegmento As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lstSegmento As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_Gb1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_Cont1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_lblGb1Num As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_BtnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_BtnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Cont2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_TxtNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb1Nombre As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_TxtN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_Gb2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_Pb As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Dev_BtnImpSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_BtnBusSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnCancelarEI As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_Cont3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_txtRuta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_lblGb2Ruta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Dev_btnExpSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarBtnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BarChkTodas As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarSeg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarSeg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnEditarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnBorrarSubseg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnInsertarSeg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grdCliente As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvCliente As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarBtnElegirSeg As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarchkMostrarMezclados As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents navImprimir As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navSegmentacion As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents chkTodas_new As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_unirfilas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
End Class
End Namespace
