Partial Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInformesDev))
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem60 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem61 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem64 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem65 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip47 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem68 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem69 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip53 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Me.FaTabStripItem1 = New FarsiLibrary.Win.FATabStripItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnAbrir = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnListaCampos = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnRotate = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnCollapse = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExpand = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnOrdenarAbajo = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnOrdenDer = New DevExpress.XtraBars.BarButtonItem()
        Me.btnMostrarPercentBar = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnQuitarOrden = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnTopNvalues = New DevExpress.XtraBars.BarButtonItem()
        Me.btnTotals = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPiePagina = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExcel = New DevExpress.XtraBars.BarSubItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.chkNativeMode = New DevExpress.XtraBars.BarCheckItem()
        Me.chkNombreColumnas = New DevExpress.XtraBars.BarCheckItem()
        Me.chkExportInformacionCubo = New DevExpress.XtraBars.BarCheckItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BtnExportXlsx = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportXlsxSinFormato = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportXlsxSoloValoresConFormato = New DevExpress.XtraBars.BarStaticItem()
        Me.BtnExportXlsxMultiple = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BtnExportXls = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportXlsSinFormato = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportXlsSoloValoresConFormato = New DevExpress.XtraBars.BarStaticItem()
        Me.BtnExportXlsMultiple = New DevExpress.XtraBars.BarButtonItem()
        Me.btnOtherFormats = New DevExpress.XtraBars.BarSubItem()
        Me.BtnExportCsv = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportHtml = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportPdf = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportTxt = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportMht = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportRtf = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnGraphics = New DevExpress.XtraBars.BarSubItem()
        Me.ChkGraphics = New DevExpress.XtraBars.BarCheckItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BtnLines = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnBars = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnBubbles = New DevExpress.XtraBars.BarSubItem()
        Me.BtnRadio = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnArea = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnVolume = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnPies = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnEmail = New DevExpress.XtraBars.BarSubItem()
        Me.BtnEmailCube = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnEmailExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnTheme = New DevExpress.XtraBars.BarSubItem()
        Me.ThDevStyle = New DevExpress.XtraBars.BarButtonItem()
        Me.ThCaramel = New DevExpress.XtraBars.BarButtonItem()
        Me.Lilian = New DevExpress.XtraBars.BarButtonItem()
        Me.ThDevStyleDark = New DevExpress.XtraBars.BarButtonItem()
        Me.ThiMaginary = New DevExpress.XtraBars.BarButtonItem()
        Me.ThBlack = New DevExpress.XtraBars.BarButtonItem()
        Me.ThBlue = New DevExpress.XtraBars.BarButtonItem()
        Me.ThOffice2013 = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportImagen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCorreo = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.ImageMedidaCubo = New System.Windows.Forms.ImageList(Me.components)
        Me.GrpChart = New DevExpress.XtraEditors.GroupControl()
        Me.chkLeyend = New DevExpress.XtraEditors.CheckEdit()
        Me.spinMedMov = New DevExpress.XtraEditors.SpinEdit()
        Me.chkMedMovil = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMostrarValoresPorc = New DevExpress.XtraEditors.CheckEdit()
        Me.lblChartPreview = New DevExpress.XtraEditors.LabelControl()
        Me.ChartDev = New DevExpress.XtraCharts.ChartControl()
        Me.ChkSelection = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkPoints = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkSeries = New DevExpress.XtraEditors.CheckEdit()
        Me.LblChartType = New DevExpress.XtraEditors.LabelControl()
        Me.CmbChart = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.XtraTab = New DevExpress.XtraTab.XtraTabControl()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpChart.SuspendLayout()
        CType(Me.chkLeyend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinMedMov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMedMovil.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMostrarValoresPorc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartDev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkSelection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkPoints.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkSeries.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbChart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel1.SuspendLayout()
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel2.SuspendLayout()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.XtraTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FaTabStripItem1
        '
        Me.FaTabStripItem1.IsDrawn = True
        Me.FaTabStripItem1.Name = "FaTabStripItem1"
        Me.FaTabStripItem1.Selected = True
        Me.FaTabStripItem1.Size = New System.Drawing.Size(985, 623)
        Me.FaTabStripItem1.TabIndex = 0
        Me.FaTabStripItem1.Title = "TabStrip Page 1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnAbrir, Me.BtnSave, Me.BtnPrint, Me.BtnRotate, Me.BtnCollapse, Me.BtnExpand, Me.BtnOrdenarAbajo, Me.BtnOrdenDer, Me.BtnQuitarOrden, Me.BtnExcel, Me.BtnExportXls, Me.BtnExportXlsSinFormato, Me.BtnExportXlsMultiple, Me.BtnGraphics, Me.BtnLines, Me.BtnBars, Me.BtnBubbles, Me.BtnRadio, Me.BtnArea, Me.BtnVolume, Me.BtnPies, Me.BtnEmail, Me.BtnEmailCube, Me.BtnEmailExcel, Me.BtnTheme, Me.ThDevStyle, Me.ThCaramel, Me.ThOffice2013, Me.Lilian, Me.ThDevStyleDark, Me.ThiMaginary, Me.ThBlack, Me.ThBlue, Me.BtnExportHtml, Me.BtnFilters, Me.BtnExportPdf, Me.BtnExportXlsx, Me.BtnExportDoc, Me.BtnExportTxt, Me.BtnExportMht, Me.BtnExportRtf, Me.BtnExportImagen, Me.BtnExportCsv, Me.BtnExportXlsxSinFormato, Me.BtnExportXlsxMultiple, Me.btnOtherFormats, Me.BarBtnTopNvalues, Me.BarStaticItem1, Me.BarStaticItem2, Me.btnPiePagina, Me.btnCorreo, Me.BarButtonItem1, Me.BarButtonItem2, Me.btnMostrarPercentBar, Me.btnTotals, Me.ChkGraphics, Me.chkNativeMode, Me.BarBtnListaCampos, Me.BarButtonItem3, Me.chkNombreColumnas, Me.chkExportInformacionCubo, Me.BarStaticItem3, Me.BtnExportXlsSoloValoresConFormato, Me.BtnExportXlsxSoloValoresConFormato})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 86
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnAbrir), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnSave), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnListaCampos, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnRotate), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExpand), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnOrdenarAbajo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnOrdenDer), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMostrarPercentBar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnQuitarOrden, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnTopNvalues, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPiePagina, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExcel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOtherFormats), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnGraphics, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmail, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnTheme)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnAbrir
        '
        Me.BtnAbrir.Caption = "Abrir cubo"
        Me.BtnAbrir.Id = 0
        Me.BtnAbrir.ImageOptions.Image = CType(resources.GetObject("BtnAbrir.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnAbrir.ImageOptions.ImageIndex = 10
        Me.BtnAbrir.Name = "BtnAbrir"
        ToolTipTitleItem53.Text = "   Abrir un nuevo cubo."
        SuperToolTip27.Items.Add(ToolTipTitleItem53)
        Me.BtnAbrir.SuperTip = SuperToolTip27
        '
        'BtnSave
        '
        Me.BtnSave.Caption = "Grabar cubo"
        Me.BtnSave.Id = 1
        Me.BtnSave.ImageOptions.Image = CType(resources.GetObject("BtnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnSave.ImageOptions.ImageIndex = 12
        Me.BtnSave.Name = "BtnSave"
        ToolTipTitleItem54.Text = "   Guardar cubo."
        SuperToolTip28.Items.Add(ToolTipTitleItem54)
        Me.BtnSave.SuperTip = SuperToolTip28
        '
        'BtnPrint
        '
        Me.BtnPrint.Caption = "Vista preliminar"
        Me.BtnPrint.Id = 2
        Me.BtnPrint.ImageOptions.Image = CType(resources.GetObject("BtnPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnPrint.ImageOptions.ImageIndex = 17
        Me.BtnPrint.Name = "BtnPrint"
        ToolTipTitleItem55.Text = "   Vista preliminar."
        SuperToolTip29.Items.Add(ToolTipTitleItem55)
        Me.BtnPrint.SuperTip = SuperToolTip29
        '
        'BarBtnListaCampos
        '
        Me.BarBtnListaCampos.Caption = "Lista de campos"
        Me.BarBtnListaCampos.Id = 78
        Me.BarBtnListaCampos.ImageOptions.Image = CType(resources.GetObject("BarBtnListaCampos.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnListaCampos.Name = "BarBtnListaCampos"
        '
        'BtnRotate
        '
        Me.BtnRotate.Caption = "Rotar cubo"
        Me.BtnRotate.Id = 3
        Me.BtnRotate.ImageOptions.Image = CType(resources.GetObject("BtnRotate.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnRotate.ImageOptions.ImageIndex = 24
        Me.BtnRotate.Name = "BtnRotate"
        ToolTipTitleItem56.Text = "   Rotar dimensiones."
        SuperToolTip30.Items.Add(ToolTipTitleItem56)
        Me.BtnRotate.SuperTip = SuperToolTip30
        '
        'BtnCollapse
        '
        Me.BtnCollapse.Caption = "Colapsar cubo"
        Me.BtnCollapse.Id = 4
        Me.BtnCollapse.ImageOptions.Image = My.Resources.Resources.contraer
        Me.BtnCollapse.ImageOptions.ImageIndex = 15
        Me.BtnCollapse.Name = "BtnCollapse"
        ToolTipTitleItem57.Appearance.Image = My.Resources.Resources.contraer
        ToolTipTitleItem57.Appearance.Options.UseImage = True
        ToolTipTitleItem57.ImageOptions.Image = My.Resources.Resources.contraer
        ToolTipTitleItem57.Text = "   Comprimir todas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "las dimensiones."
        SuperToolTip31.Items.Add(ToolTipTitleItem57)
        Me.BtnCollapse.SuperTip = SuperToolTip31
        '
        'BtnExpand
        '
        Me.BtnExpand.Caption = "Expandir cubo"
        Me.BtnExpand.Id = 5
        Me.BtnExpand.ImageOptions.Image = My.Resources.Resources.expandir
        Me.BtnExpand.ImageOptions.ImageIndex = 16
        Me.BtnExpand.Name = "BtnExpand"
        ToolTipTitleItem58.Appearance.Image = My.Resources.Resources.expandir
        ToolTipTitleItem58.Appearance.Options.UseImage = True
        ToolTipTitleItem58.ImageOptions.Image = My.Resources.Resources.expandir
        ToolTipTitleItem58.Text = "   Expandir todas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "las dimensiones."
        SuperToolTip35.Items.Add(ToolTipTitleItem58)
        Me.BtnExpand.SuperTip = SuperToolTip35
        '
        'BtnOrdenarAbajo
        '
        Me.BtnOrdenarAbajo.Caption = "Porcentaje vertical"
        Me.BtnOrdenarAbajo.Id = 6
        Me.BtnOrdenarAbajo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnOrdenarAbajo.ImageOptions.Image = CType(resources.GetObject("BtnOrdenarAbajo.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnOrdenarAbajo.ImageOptions.ImageIndex = 9
        Me.BtnOrdenarAbajo.Name = "BtnOrdenarAbajo"
        ToolTipTitleItem59.Text = "   Cálculo del porcentaje" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con totales verticales."
        SuperToolTip36.Items.Add(ToolTipTitleItem59)
        Me.BtnOrdenarAbajo.SuperTip = SuperToolTip36
        '
        'BtnOrdenDer
        '
        Me.BtnOrdenDer.Caption = "Porcentaje horizontal"
        Me.BtnOrdenDer.Id = 7
        Me.BtnOrdenDer.ImageOptions.Image = CType(resources.GetObject("BtnOrdenDer.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnOrdenDer.ImageOptions.ImageIndex = 8
        Me.BtnOrdenDer.Name = "BtnOrdenDer"
        ToolTipTitleItem60.Text = "   Cálculo del porcentaje" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con totales horizontales."
        SuperToolTip37.Items.Add(ToolTipTitleItem60)
        Me.BtnOrdenDer.SuperTip = SuperToolTip37
        '
        'btnMostrarPercentBar
        '
        Me.btnMostrarPercentBar.Caption = "Mostrar/Ocultar barra de porcentajes"
        Me.btnMostrarPercentBar.Id = 73
        Me.btnMostrarPercentBar.ImageOptions.Image = CType(resources.GetObject("btnMostrarPercentBar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMostrarPercentBar.Name = "btnMostrarPercentBar"
        ToolTipTitleItem61.Text = "   Mostrar/Ocultar barra %"
        SuperToolTip38.Items.Add(ToolTipTitleItem61)
        Me.btnMostrarPercentBar.SuperTip = SuperToolTip38
        '
        'BtnQuitarOrden
        '
        Me.BtnQuitarOrden.Caption = "Borrar ordenación"
        Me.BtnQuitarOrden.Id = 8
        Me.BtnQuitarOrden.ImageOptions.Image = CType(resources.GetObject("BtnQuitarOrden.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnQuitarOrden.Name = "BtnQuitarOrden"
        ToolTipTitleItem62.Text = "   Quitar el orden de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "filas o columnas."
        SuperToolTip39.Items.Add(ToolTipTitleItem62)
        Me.BtnQuitarOrden.SuperTip = SuperToolTip39
        '
        'BtnFilters
        '
        Me.BtnFilters.Caption = "Quitar filtros"
        Me.BtnFilters.Id = 51
        Me.BtnFilters.ImageOptions.Image = CType(resources.GetObject("BtnFilters.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnFilters.ImageOptions.ImageIndex = 26
        Me.BtnFilters.ImageOptions.LargeImage = CType(resources.GetObject("BtnFilters.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BtnFilters.Name = "BtnFilters"
        ToolTipTitleItem63.Text = "   Quitar todos los filtros."
        SuperToolTip40.Items.Add(ToolTipTitleItem63)
        Me.BtnFilters.SuperTip = SuperToolTip40
        '
        'BarBtnTopNvalues
        '
        Me.BarBtnTopNvalues.Caption = "Top N values"
        Me.BarBtnTopNvalues.Id = 64
        Me.BarBtnTopNvalues.ImageOptions.Image = CType(resources.GetObject("BarBtnTopNvalues.ImageOptions.Image"), System.Drawing.Image)
        Me.BarBtnTopNvalues.ImageOptions.ImageIndex = 35
        Me.BarBtnTopNvalues.Name = "BarBtnTopNvalues"
        ToolTipTitleItem64.Text = "   Top N values" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con resto."
        SuperToolTip41.Items.Add(ToolTipTitleItem64)
        Me.BarBtnTopNvalues.SuperTip = SuperToolTip41
        '
        'btnTotals
        '
        Me.btnTotals.Caption = "Totales"
        Me.btnTotals.Id = 75
        Me.btnTotals.ImageOptions.Image = CType(resources.GetObject("btnTotals.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTotals.Name = "btnTotals"
        '
        'btnPiePagina
        '
        Me.btnPiePagina.Caption = "Filtros"
        Me.btnPiePagina.Id = 67
        Me.btnPiePagina.ImageOptions.Image = CType(resources.GetObject("btnPiePagina.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPiePagina.Name = "btnPiePagina"
        ToolTipTitleItem65.Text = "   Mostrar información" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "del cubo."
        SuperToolTip46.Items.Add(ToolTipTitleItem65)
        Me.btnPiePagina.SuperTip = SuperToolTip46
        '
        'BtnExcel
        '
        Me.BtnExcel.Caption = "Exportar a excel"
        Me.BtnExcel.Id = 18
        Me.BtnExcel.ImageOptions.Image = CType(resources.GetObject("BtnExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExcel.ImageOptions.ImageIndex = 1
        Me.BtnExcel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.chkNativeMode), New DevExpress.XtraBars.LinkPersistInfo(Me.chkNombreColumnas), New DevExpress.XtraBars.LinkPersistInfo(Me.chkExportInformacionCubo), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsx), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsxSinFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsxSoloValoresConFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsxMultiple), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnExportXls, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsSinFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsSoloValoresConFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportXlsMultiple)})
        Me.BtnExcel.Name = "BtnExcel"
        Me.BtnExcel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem66.Text = "   Exportar a diferentes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "formatos de excel."
        SuperToolTip47.Items.Add(ToolTipTitleItem66)
        Me.BtnExcel.SuperTip = SuperToolTip47
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "Opciones de exportación"
        Me.BarStaticItem3.Id = 83
        Me.BarStaticItem3.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BarStaticItem3.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem3.Name = "BarStaticItem3"
        '
        'chkNativeMode
        '
        Me.chkNativeMode.Caption = "Usar modo nativo"
        Me.chkNativeMode.Id = 77
        Me.chkNativeMode.Name = "chkNativeMode"
        '
        'chkNombreColumnas
        '
        Me.chkNombreColumnas.Caption = "Mostrar Nombre Columnas"
        Me.chkNombreColumnas.Id = 80
        Me.chkNombreColumnas.Name = "chkNombreColumnas"
        '
        'chkExportInformacionCubo
        '
        Me.chkExportInformacionCubo.Caption = "Mostrar Información del cubo"
        Me.chkExportInformacionCubo.Id = 81
        Me.chkExportInformacionCubo.Name = "chkExportInformacionCubo"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "Microsoft Excel 2007 y posteriores"
        Me.BarStaticItem1.Id = 65
        Me.BarStaticItem1.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarStaticItem1.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BtnExportXlsx
        '
        Me.BtnExportXlsx.Caption = "Exportar a XLSX"
        Me.BtnExportXlsx.Id = 53
        Me.BtnExportXlsx.ImageOptions.ImageIndex = 36
        Me.BtnExportXlsx.Name = "BtnExportXlsx"
        '
        'BtnExportXlsxSinFormato
        '
        Me.BtnExportXlsxSinFormato.Caption = "Exportar a XLSX sólo valores"
        Me.BtnExportXlsxSinFormato.Id = 60
        Me.BtnExportXlsxSinFormato.ImageOptions.ImageIndex = 36
        Me.BtnExportXlsxSinFormato.Name = "BtnExportXlsxSinFormato"
        '
        'BtnExportXlsxSoloValoresConFormato
        '
        Me.BtnExportXlsxSoloValoresConFormato.Caption = "Exportar a XLSX sólo valores con formato"
        Me.BtnExportXlsxSoloValoresConFormato.Id = 85
        Me.BtnExportXlsxSoloValoresConFormato.Name = "BtnExportXlsxSoloValoresConFormato"
        '
        'BtnExportXlsxMultiple
        '
        Me.BtnExportXlsxMultiple.Caption = "Exportar a XLSX múltiples hojas"
        Me.BtnExportXlsxMultiple.Id = 61
        Me.BtnExportXlsxMultiple.ImageOptions.ImageIndex = 36
        Me.BtnExportXlsxMultiple.Name = "BtnExportXlsxMultiple"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "Microsoft Excel 97-2003"
        Me.BarStaticItem2.Id = 66
        Me.BarStaticItem2.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarStaticItem2.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'BtnExportXls
        '
        Me.BtnExportXls.Caption = "Exportar a XLS"
        Me.BtnExportXls.Id = 19
        Me.BtnExportXls.ImageOptions.ImageIndex = 37
        Me.BtnExportXls.Name = "BtnExportXls"
        '
        'BtnExportXlsSinFormato
        '
        Me.BtnExportXlsSinFormato.Caption = "Exportar a XLS sólo valores"
        Me.BtnExportXlsSinFormato.Id = 20
        Me.BtnExportXlsSinFormato.ImageOptions.ImageIndex = 37
        Me.BtnExportXlsSinFormato.Name = "BtnExportXlsSinFormato"
        '
        'BtnExportXlsSoloValoresConFormato
        '
        Me.BtnExportXlsSoloValoresConFormato.Caption = "Exportar a XLS sólo valores con formato"
        Me.BtnExportXlsSoloValoresConFormato.Id = 84
        Me.BtnExportXlsSoloValoresConFormato.Name = "BtnExportXlsSoloValoresConFormato"
        '
        'BtnExportXlsMultiple
        '
        Me.BtnExportXlsMultiple.Caption = "Exportar a XLS múltiples hojas"
        Me.BtnExportXlsMultiple.Id = 21
        Me.BtnExportXlsMultiple.ImageOptions.ImageIndex = 37
        Me.BtnExportXlsMultiple.Name = "BtnExportXlsMultiple"
        '
        'btnOtherFormats
        '
        Me.btnOtherFormats.Caption = "Exportar a otros formatos"
        Me.btnOtherFormats.Id = 63
        Me.btnOtherFormats.ImageOptions.Image = CType(resources.GetObject("btnOtherFormats.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOtherFormats.ImageOptions.ImageIndex = 27
        Me.btnOtherFormats.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnExportCsv, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportHtml), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportTxt), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportMht), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportRtf)})
        Me.btnOtherFormats.Name = "btnOtherFormats"
        Me.btnOtherFormats.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem67.Text = "   Exportar a diferentes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "formatos."
        SuperToolTip50.Items.Add(ToolTipTitleItem67)
        Me.btnOtherFormats.SuperTip = SuperToolTip50
        '
        'BtnExportCsv
        '
        Me.BtnExportCsv.Caption = "Exportar a CSV"
        Me.BtnExportCsv.Id = 59
        Me.BtnExportCsv.ImageOptions.Image = CType(resources.GetObject("BtnExportCsv.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportCsv.ImageOptions.ImageIndex = 28
        Me.BtnExportCsv.Name = "BtnExportCsv"
        '
        'BtnExportHtml
        '
        Me.BtnExportHtml.Caption = "Exportar a HTML"
        Me.BtnExportHtml.Id = 50
        Me.BtnExportHtml.ImageOptions.Image = CType(resources.GetObject("BtnExportHtml.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportHtml.ImageOptions.ImageIndex = 33
        Me.BtnExportHtml.Name = "BtnExportHtml"
        '
        'BtnExportPdf
        '
        Me.BtnExportPdf.Caption = "Exportar a PDF"
        Me.BtnExportPdf.Id = 52
        Me.BtnExportPdf.ImageOptions.Image = CType(resources.GetObject("BtnExportPdf.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportPdf.ImageOptions.ImageIndex = 34
        Me.BtnExportPdf.Name = "BtnExportPdf"
        '
        'BtnExportTxt
        '
        Me.BtnExportTxt.Caption = "Exportar a TXT"
        Me.BtnExportTxt.Id = 55
        Me.BtnExportTxt.ImageOptions.Image = CType(resources.GetObject("BtnExportTxt.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportTxt.ImageOptions.ImageIndex = 30
        Me.BtnExportTxt.Name = "BtnExportTxt"
        '
        'BtnExportMht
        '
        Me.BtnExportMht.Caption = "Exportar a MHT"
        Me.BtnExportMht.Id = 56
        Me.BtnExportMht.ImageOptions.Image = CType(resources.GetObject("BtnExportMht.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportMht.ImageOptions.ImageIndex = 31
        Me.BtnExportMht.Name = "BtnExportMht"
        '
        'BtnExportRtf
        '
        Me.BtnExportRtf.Caption = "Exportar a RTF"
        Me.BtnExportRtf.Id = 57
        Me.BtnExportRtf.ImageOptions.Image = CType(resources.GetObject("BtnExportRtf.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnExportRtf.ImageOptions.ImageIndex = 29
        Me.BtnExportRtf.Name = "BtnExportRtf"
        '
        'BtnGraphics
        '
        Me.BtnGraphics.Caption = "Módulo de gráficos"
        Me.BtnGraphics.Id = 23
        Me.BtnGraphics.ImageOptions.Image = CType(resources.GetObject("BtnGraphics.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnGraphics.ImageOptions.ImageIndex = 19
        Me.BtnGraphics.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption Or DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ChkGraphics, "Mostrar gráfico", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard)})
        Me.BtnGraphics.Name = "BtnGraphics"
        Me.BtnGraphics.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem68.Text = "   Módulo de gráficos."
        SuperToolTip51.Items.Add(ToolTipTitleItem68)
        Me.BtnGraphics.SuperTip = SuperToolTip51
        '
        'ChkGraphics
        '
        Me.ChkGraphics.Caption = "Mostrar gráfico"
        Me.ChkGraphics.Id = 76
        Me.ChkGraphics.Name = "ChkGraphics"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1230, 50)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 815)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1230, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 50)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 765)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1230, 50)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 765)
        '
        'BtnLines
        '
        Me.BtnLines.Caption = "Líneas."
        Me.BtnLines.Id = 24
        Me.BtnLines.ImageOptions.Image = CType(resources.GetObject("BtnLines.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnLines.Name = "BtnLines"
        '
        'BtnBars
        '
        Me.BtnBars.Caption = "Barras."
        Me.BtnBars.Id = 25
        Me.BtnBars.ImageOptions.Image = CType(resources.GetObject("BtnBars.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnBars.Name = "BtnBars"
        '
        'BtnBubbles
        '
        Me.BtnBubbles.Caption = "Burbujas"
        Me.BtnBubbles.Id = 26
        Me.BtnBubbles.ImageOptions.Image = CType(resources.GetObject("BtnBubbles.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnBubbles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnRadio), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnVolume)})
        Me.BtnBubbles.Name = "BtnBubbles"
        '
        'BtnRadio
        '
        Me.BtnRadio.Caption = "Por diferencias de radio."
        Me.BtnRadio.Id = 27
        Me.BtnRadio.Name = "BtnRadio"
        '
        'BtnArea
        '
        Me.BtnArea.Caption = "Por diferencias de área."
        Me.BtnArea.Id = 28
        Me.BtnArea.Name = "BtnArea"
        '
        'BtnVolume
        '
        Me.BtnVolume.Caption = "Por diferencias de volumen."
        Me.BtnVolume.Id = 29
        Me.BtnVolume.Name = "BtnVolume"
        '
        'BtnPies
        '
        Me.BtnPies.Caption = "Tártas."
        Me.BtnPies.Id = 30
        Me.BtnPies.ImageOptions.Image = CType(resources.GetObject("BtnPies.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnPies.Name = "BtnPies"
        '
        'BtnEmail
        '
        Me.BtnEmail.Caption = "Email"
        Me.BtnEmail.Id = 34
        Me.BtnEmail.ImageOptions.Image = CType(resources.GetObject("BtnEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnEmail.ImageOptions.ImageIndex = 25
        Me.BtnEmail.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmailCube), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmailExcel)})
        Me.BtnEmail.Name = "BtnEmail"
        Me.BtnEmail.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem69.Text = "Exportar y enviar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "por email."
        SuperToolTip52.Items.Add(ToolTipTitleItem69)
        Me.BtnEmail.SuperTip = SuperToolTip52
        '
        'BtnEmailCube
        '
        Me.BtnEmailCube.Caption = "Send a 'cube' file"
        Me.BtnEmailCube.Id = 35
        Me.BtnEmailCube.ImageOptions.Image = CType(resources.GetObject("BtnEmailCube.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnEmailCube.Name = "BtnEmailCube"
        '
        'BtnEmailExcel
        '
        Me.BtnEmailExcel.Caption = "Send an 'excel' file"
        Me.BtnEmailExcel.Id = 36
        Me.BtnEmailExcel.ImageOptions.Image = CType(resources.GetObject("BtnEmailExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnEmailExcel.Name = "BtnEmailExcel"
        '
        'BtnTheme
        '
        Me.BtnTheme.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtnTheme.Caption = "Themes"
        Me.BtnTheme.Id = 41
        Me.BtnTheme.ImageOptions.Image = CType(resources.GetObject("BtnTheme.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnTheme.ImageOptions.ImageIndex = 23
        Me.BtnTheme.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ThDevStyle), New DevExpress.XtraBars.LinkPersistInfo(Me.ThCaramel), New DevExpress.XtraBars.LinkPersistInfo(Me.Lilian), New DevExpress.XtraBars.LinkPersistInfo(Me.ThDevStyleDark), New DevExpress.XtraBars.LinkPersistInfo(Me.ThiMaginary), New DevExpress.XtraBars.LinkPersistInfo(Me.ThBlack), New DevExpress.XtraBars.LinkPersistInfo(Me.ThBlue), New DevExpress.XtraBars.LinkPersistInfo(Me.ThOffice2013)})
        Me.BtnTheme.Name = "BtnTheme"
        Me.BtnTheme.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem70.Text = "   Cambiar el tema (colores)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de la aplicación."
        SuperToolTip1.Items.Add(ToolTipTitleItem70)
        Me.BtnTheme.SuperTip = SuperToolTip1
        '
        'ThDevStyle
        '
        Me.ThDevStyle.Caption = "DevExpress Style"
        Me.ThDevStyle.Id = 42
        Me.ThDevStyle.Name = "ThDevStyle"
        '
        'ThCaramel
        '
        Me.ThCaramel.Caption = "DevExpress Dark Style"
        Me.ThCaramel.Id = 43
        Me.ThCaramel.Name = "ThCaramel"
        '
        'Lilian
        '
        Me.Lilian.Caption = "VS2010"
        Me.Lilian.Id = 45
        Me.Lilian.Name = "Lilian"
        '
        'ThDevStyleDark
        '
        Me.ThDevStyleDark.Caption = "Seven Classic"
        Me.ThDevStyleDark.Id = 46
        Me.ThDevStyleDark.Name = "ThDevStyleDark"
        '
        'ThiMaginary
        '
        Me.ThiMaginary.Caption = "Office 2010 Blue"
        Me.ThiMaginary.Id = 47
        Me.ThiMaginary.Name = "ThiMaginary"
        '
        'ThBlack
        '
        Me.ThBlack.Caption = "Office 2010 Black"
        Me.ThBlack.Id = 48
        Me.ThBlack.Name = "ThBlack"
        '
        'ThBlue
        '
        Me.ThBlue.Caption = "Office 2010 Silver"
        Me.ThBlue.Id = 49
        Me.ThBlue.Name = "ThBlue"
        '
        'ThOffice2013
        '
        Me.ThOffice2013.Caption = "Office 2013"
        Me.ThOffice2013.Id = 44
        Me.ThOffice2013.Name = "ThOffice2013"
        '
        'BtnExportDoc
        '
        Me.BtnExportDoc.Caption = "Exportar a doc"
        Me.BtnExportDoc.Id = 54
        Me.BtnExportDoc.Name = "BtnExportDoc"
        '
        'BtnExportImagen
        '
        Me.BtnExportImagen.Caption = "Exportar a imagen"
        Me.BtnExportImagen.Id = 58
        Me.BtnExportImagen.Name = "BtnExportImagen"
        '
        'btnCorreo
        '
        Me.btnCorreo.Caption = "Correo"
        Me.btnCorreo.Id = 69
        Me.btnCorreo.ImageOptions.Image = CType(resources.GetObject("btnCorreo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCorreo.ImageOptions.LargeImage = CType(resources.GetObject("btnCorreo.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnCorreo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2)})
        Me.btnCorreo.Name = "btnCorreo"
        Me.btnCorreo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem71.Text = "   Exportar y mandar por" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "email."
        SuperToolTip53.Items.Add(ToolTipTitleItem71)
        Me.btnCorreo.SuperTip = SuperToolTip53
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Mandar en excel"
        Me.BarButtonItem1.Id = 70
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Mandar cubo"
        Me.BarButtonItem2.Id = 71
        Me.BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarButtonItem3.Id = 79
        Me.BarButtonItem3.ImageOptions.Image = CType(resources.GetObject("BarButtonItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem3.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem3.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'ImageMedidaCubo
        '
        Me.ImageMedidaCubo.ImageStream = CType(resources.GetObject("ImageMedidaCubo.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageMedidaCubo.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageMedidaCubo.Images.SetKeyName(0, "verde.png")
        Me.ImageMedidaCubo.Images.SetKeyName(1, "amarillo.png")
        '
        'GrpChart
        '
        Me.GrpChart.Controls.Add(Me.chkLeyend)
        Me.GrpChart.Controls.Add(Me.spinMedMov)
        Me.GrpChart.Controls.Add(Me.chkMedMovil)
        Me.GrpChart.Controls.Add(Me.chkMostrarValoresPorc)
        Me.GrpChart.Controls.Add(Me.lblChartPreview)
        Me.GrpChart.Controls.Add(Me.ChartDev)
        Me.GrpChart.Controls.Add(Me.ChkSelection)
        Me.GrpChart.Controls.Add(Me.ChkPoints)
        Me.GrpChart.Controls.Add(Me.ChkSeries)
        Me.GrpChart.Controls.Add(Me.LblChartType)
        Me.GrpChart.Controls.Add(Me.CmbChart)
        Me.GrpChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpChart.Location = New System.Drawing.Point(0, 0)
        Me.GrpChart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpChart.Name = "GrpChart"
        Me.GrpChart.ShowCaption = False
        Me.GrpChart.Size = New System.Drawing.Size(1230, 4)
        Me.GrpChart.TabIndex = 70
        Me.GrpChart.Text = "GroupControl1"
        '
        'chkLeyend
        '
        Me.chkLeyend.Location = New System.Drawing.Point(1109, 9)
        Me.chkLeyend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLeyend.MenuManager = Me.BarManager1
        Me.chkLeyend.Name = "chkLeyend"
        Me.chkLeyend.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkLeyend.Properties.Appearance.Options.UseFont = True
        Me.chkLeyend.Properties.Caption = "Legend"
        Me.chkLeyend.Size = New System.Drawing.Size(77, 24)
        Me.chkLeyend.TabIndex = 13
        '
        'spinMedMov
        '
        Me.spinMedMov.EditValue = New Decimal(New Integer() {12, 0, 0, 0})
        Me.spinMedMov.Location = New System.Drawing.Point(1036, 10)
        Me.spinMedMov.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.spinMedMov.MenuManager = Me.BarManager1
        Me.spinMedMov.Name = "spinMedMov"
        Me.spinMedMov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spinMedMov.Properties.IsFloatValue = False
        Me.spinMedMov.Properties.Mask.EditMask = "N00"
        Me.spinMedMov.Size = New System.Drawing.Size(44, 24)
        Me.spinMedMov.TabIndex = 11
        Me.spinMedMov.Visible = False
        '
        'chkMedMovil
        '
        Me.chkMedMovil.Location = New System.Drawing.Point(924, 10)
        Me.chkMedMovil.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMedMovil.MenuManager = Me.BarManager1
        Me.chkMedMovil.Name = "chkMedMovil"
        Me.chkMedMovil.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkMedMovil.Properties.Appearance.Options.UseFont = True
        Me.chkMedMovil.Properties.Caption = "Media móvil"
        Me.chkMedMovil.Size = New System.Drawing.Size(111, 24)
        Me.chkMedMovil.TabIndex = 10
        '
        'chkMostrarValoresPorc
        '
        Me.chkMostrarValoresPorc.Location = New System.Drawing.Point(806, 9)
        Me.chkMostrarValoresPorc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMostrarValoresPorc.MenuManager = Me.BarManager1
        Me.chkMostrarValoresPorc.Name = "chkMostrarValoresPorc"
        Me.chkMostrarValoresPorc.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkMostrarValoresPorc.Properties.Appearance.Options.UseFont = True
        Me.chkMostrarValoresPorc.Properties.Caption = "Valores en %"
        Me.chkMostrarValoresPorc.Size = New System.Drawing.Size(111, 24)
        Me.chkMostrarValoresPorc.TabIndex = 9
        '
        'lblChartPreview
        '
        Me.lblChartPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChartPreview.Appearance.Image = CType(resources.GetObject("lblChartPreview.Appearance.Image"), System.Drawing.Image)
        Me.lblChartPreview.Appearance.Options.UseImage = True
        Me.lblChartPreview.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblChartPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChartPreview.Location = New System.Drawing.Point(2422, 6)
        Me.lblChartPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblChartPreview.Name = "lblChartPreview"
        Me.lblChartPreview.Size = New System.Drawing.Size(30, 32)
        Me.lblChartPreview.TabIndex = 8
        Me.lblChartPreview.ToolTip = "Mostrar vista preliminar del gráfico"
        '
        'ChartDev
        '
        Me.ChartDev.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartDev.Diagram = XyDiagram1
        Me.ChartDev.Legend.LegendID = -1
        Me.ChartDev.Legend.Name = "Default Legend"
        Me.ChartDev.Location = New System.Drawing.Point(2, 42)
        Me.ChartDev.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChartDev.Name = "ChartDev"
        Me.ChartDev.SelectionMode = DevExpress.XtraCharts.ElementSelectionMode.Single
        Series1.Name = "Series 1"
        Series1.SeriesID = 0
        Series2.Name = "Series 2"
        Series2.SeriesID = 1
        Me.ChartDev.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        Me.ChartDev.Size = New System.Drawing.Size(2452, 21)
        Me.ChartDev.TabIndex = 6
        '
        'ChkSelection
        '
        Me.ChkSelection.EditValue = True
        Me.ChkSelection.Location = New System.Drawing.Point(295, 9)
        Me.ChkSelection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkSelection.MenuManager = Me.BarManager1
        Me.ChkSelection.Name = "ChkSelection"
        Me.ChkSelection.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ChkSelection.Properties.Appearance.Options.UseFont = True
        Me.ChkSelection.Properties.Caption = "Graficar solo la selección"
        Me.ChkSelection.Size = New System.Drawing.Size(187, 24)
        Me.ChkSelection.TabIndex = 5
        '
        'ChkPoints
        '
        Me.ChkPoints.Location = New System.Drawing.Point(670, 9)
        Me.ChkPoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkPoints.MenuManager = Me.BarManager1
        Me.ChkPoints.Name = "ChkPoints"
        Me.ChkPoints.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ChkPoints.Properties.Appearance.Options.UseFont = True
        Me.ChkPoints.Properties.Caption = "Mostrar etiquetas"
        Me.ChkPoints.Size = New System.Drawing.Size(138, 24)
        Me.ChkPoints.TabIndex = 3
        '
        'ChkSeries
        '
        Me.ChkSeries.Location = New System.Drawing.Point(484, 9)
        Me.ChkSeries.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkSeries.MenuManager = Me.BarManager1
        Me.ChkSeries.Name = "ChkSeries"
        Me.ChkSeries.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ChkSeries.Properties.Appearance.Options.UseFont = True
        Me.ChkSeries.Properties.Caption = "Series desde columnas"
        Me.ChkSeries.Size = New System.Drawing.Size(233, 24)
        Me.ChkSeries.TabIndex = 2
        '
        'LblChartType
        '
        Me.LblChartType.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.LblChartType.Appearance.Options.UseFont = True
        Me.LblChartType.Location = New System.Drawing.Point(4, 11)
        Me.LblChartType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LblChartType.Name = "LblChartType"
        Me.LblChartType.Size = New System.Drawing.Size(99, 17)
        Me.LblChartType.TabIndex = 1
        Me.LblChartType.Text = "Tipo de Gráfico"
        '
        'CmbChart
        '
        Me.CmbChart.Location = New System.Drawing.Point(111, 6)
        Me.CmbChart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmbChart.MenuManager = Me.BarManager1
        Me.CmbChart.Name = "CmbChart"
        Me.CmbChart.Properties.Appearance.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CmbChart.Properties.Appearance.Options.UseFont = True
        Me.CmbChart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbChart.Size = New System.Drawing.Size(174, 24)
        Me.CmbChart.TabIndex = 0
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 50)
        Me.SplitContainerControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.XtraTab)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.GrpChart)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1230, 765)
        Me.SplitContainerControl1.SplitterPosition = 749
        Me.SplitContainerControl1.TabIndex = 75
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'XtraTab
        '
        Me.XtraTab.ClosePageButtonShowMode = DevExpress.XtraTab.ClosePageButtonShowMode.InAllTabPageHeaders
        Me.XtraTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTab.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Always
        Me.XtraTab.Location = New System.Drawing.Point(0, 0)
        Me.XtraTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.XtraTab.Name = "XtraTab"
        Me.XtraTab.Size = New System.Drawing.Size(1230, 749)
        Me.XtraTab.TabIndex = 1
        '
        'frmInformesDev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Center
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1230, 815)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.IconOptions.Icon = CType(resources.GetObject("frmInformesDev.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(1032, 700)
        Me.Name = "frmInformesDev"
        Me.Text = "Informes {Mibero}"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpChart.ResumeLayout(False)
        Me.GrpChart.PerformLayout()
        CType(Me.chkLeyend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinMedMov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMedMovil.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMostrarValoresPorc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartDev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkSelection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkPoints.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkSeries.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbChart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.XtraTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
