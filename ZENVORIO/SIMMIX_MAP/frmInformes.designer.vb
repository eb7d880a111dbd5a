Namespace SIMMIX_MAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformes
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInformes))
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.FatTabCnt = New FarsiLibrary.Win.FATabStrip()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnAbrir = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnFormat = New DevExpress.XtraBars.BarSubItem()
        Me.BtnAbrirFormato = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnGuardarFormato = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnRotate = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnCollapse = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExpand = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnOrdenarAbajo = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnOrdenDer = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnQuitarOrden = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnJustificar = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnFooter = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExcel = New DevExpress.XtraBars.BarSubItem()
        Me.BtnExportNormal = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportNormalHtml = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportWoFormat = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnExportPestañas = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnHtml = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnWord = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnPdf = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnEmail = New DevExpress.XtraBars.BarSubItem()
        Me.BtnEmailCube = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnEmailExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnGraphics = New DevExpress.XtraBars.BarSubItem()
        Me.BtnLines = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnBars = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnPies = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnBubbles = New DevExpress.XtraBars.BarSubItem()
        Me.BtnRadio = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnArea = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnVolume = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Image24 = New System.Windows.Forms.ImageList(Me.components)
        Me.Image16 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.FatTabCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FatTabCnt
        '
        Me.FatTabCnt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FatTabCnt.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FatTabCnt.Location = New System.Drawing.Point(0, 35)
        Me.FatTabCnt.Name = "FatTabCnt"
        Me.FatTabCnt.Size = New System.Drawing.Size(1010, 648)
        Me.FatTabCnt.TabIndex = 18
        Me.FatTabCnt.Text = "FaTabStrip1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.Image24
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnAbrir, Me.BtnSave, Me.BtnFormat, Me.BtnAbrirFormato, Me.BtnGuardarFormato, Me.BtnPrint, Me.BtnRotate, Me.BtnCollapse, Me.BtnExpand, Me.BtnOrdenarAbajo, Me.BtnOrdenDer, Me.BtnQuitarOrden, Me.BtnJustificar, Me.BtnFooter, Me.BtnGraphics, Me.BtnLines, Me.BtnBars, Me.BtnPies, Me.BtnBubbles, Me.BtnRadio, Me.BtnArea, Me.BtnVolume, Me.BtnExcel, Me.BtnExportNormal, Me.BtnExportNormalHtml, Me.BtnExportWoFormat, Me.BtnExportPestañas, Me.BtnHtml, Me.BtnWord, Me.BtnEmail, Me.BtnEmailCube, Me.BtnEmailExcel, Me.BtnPdf, Me.BtnFilters})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 42
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnAbrir), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnSave), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnFormat), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnRotate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExpand), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnOrdenarAbajo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnOrdenDer), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnQuitarOrden), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnJustificar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnFooter), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExcel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnHtml), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnWord), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmail, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnGraphics)})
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
        Me.BtnAbrir.Caption = "Abrir nuevo cubo"
        Me.BtnAbrir.Id = 0
        Me.BtnAbrir.ImageIndex = 10
        Me.BtnAbrir.Name = "BtnAbrir"
        ToolTipTitleItem1.Text = "Abrir un nuevo cubo."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        Me.BtnAbrir.SuperTip = SuperToolTip1
        '
        'BtnSave
        '
        Me.BtnSave.Caption = "Save cube"
        Me.BtnSave.Id = 1
        Me.BtnSave.ImageIndex = 12
        Me.BtnSave.Name = "BtnSave"
        ToolTipTitleItem2.Text = "Guardar cubo."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        Me.BtnSave.SuperTip = SuperToolTip2
        '
        'BtnFormat
        '
        Me.BtnFormat.Caption = "BarSubItem1"
        Me.BtnFormat.Id = 3
        Me.BtnFormat.ImageIndex = 22
        Me.BtnFormat.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnAbrirFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnGuardarFormato, True)})
        Me.BtnFormat.Name = "BtnFormat"
        Me.BtnFormat.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem3.Text = "Guardar o abrir formatos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "predefinidos de dimensiones" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "y medidas."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        Me.BtnFormat.SuperTip = SuperToolTip3
        '
        'BtnAbrirFormato
        '
        Me.BtnAbrirFormato.Caption = "Cargar formato."
        Me.BtnAbrirFormato.Id = 4
        Me.BtnAbrirFormato.Name = "BtnAbrirFormato"
        '
        'BtnGuardarFormato
        '
        Me.BtnGuardarFormato.Caption = "Salvar formato."
        Me.BtnGuardarFormato.Id = 5
        Me.BtnGuardarFormato.Name = "BtnGuardarFormato"
        '
        'BtnPrint
        '
        Me.BtnPrint.Caption = "Print preview"
        Me.BtnPrint.Id = 7
        Me.BtnPrint.ImageIndex = 17
        Me.BtnPrint.Name = "BtnPrint"
        ToolTipTitleItem4.Text = "Vista preliminar."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        Me.BtnPrint.SuperTip = SuperToolTip4
        '
        'BtnRotate
        '
        Me.BtnRotate.Caption = "Rotate cube"
        Me.BtnRotate.Id = 8
        Me.BtnRotate.ImageIndex = 24
        Me.BtnRotate.Name = "BtnRotate"
        ToolTipTitleItem5.Text = "Rotar dimensiones."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        Me.BtnRotate.SuperTip = SuperToolTip5
        '
        'BtnCollapse
        '
        Me.BtnCollapse.Caption = "Collapse cube"
        Me.BtnCollapse.Id = 9
        Me.BtnCollapse.ImageIndex = 15
        Me.BtnCollapse.Name = "BtnCollapse"
        ToolTipTitleItem6.Text = "Comprimir todas las dimensiones."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        Me.BtnCollapse.SuperTip = SuperToolTip6
        '
        'BtnExpand
        '
        Me.BtnExpand.Caption = "ExpandCube"
        Me.BtnExpand.Id = 10
        Me.BtnExpand.ImageIndex = 16
        Me.BtnExpand.Name = "BtnExpand"
        ToolTipTitleItem7.Text = "Expandir todas las dimensiones."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        Me.BtnExpand.SuperTip = SuperToolTip7
        '
        'BtnOrdenarAbajo
        '
        Me.BtnOrdenarAbajo.Caption = "Sort by column"
        Me.BtnOrdenarAbajo.Id = 11
        Me.BtnOrdenarAbajo.ImageIndex = 9
        Me.BtnOrdenarAbajo.Name = "BtnOrdenarAbajo"
        ToolTipTitleItem8.Text = "Ordernar por la columna " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seleccionada."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        Me.BtnOrdenarAbajo.SuperTip = SuperToolTip8
        '
        'BtnOrdenDer
        '
        Me.BtnOrdenDer.Caption = "Sort by row"
        Me.BtnOrdenDer.Id = 13
        Me.BtnOrdenDer.ImageIndex = 8
        Me.BtnOrdenDer.Name = "BtnOrdenDer"
        ToolTipTitleItem9.Text = "Ordernar por la fila" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seleccionada."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        Me.BtnOrdenDer.SuperTip = SuperToolTip9
        '
        'BtnQuitarOrden
        '
        Me.BtnQuitarOrden.Caption = "Remove order"
        Me.BtnQuitarOrden.Id = 14
        Me.BtnQuitarOrden.ImageIndex = 20
        Me.BtnQuitarOrden.Name = "BtnQuitarOrden"
        ToolTipTitleItem10.Text = "Quitar el orden de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "filas o columnas."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        Me.BtnQuitarOrden.SuperTip = SuperToolTip10
        '
        'BtnFilters
        '
        Me.BtnFilters.Caption = "Remove filters"
        Me.BtnFilters.Id = 41
        Me.BtnFilters.ImageIndex = 26
        Me.BtnFilters.Name = "BtnFilters"
        ToolTipTitleItem11.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipTitleItem11.Appearance.Options.UseImage = True
        ToolTipTitleItem11.Image = CType(resources.GetObject("ToolTipTitleItem11.Image"), System.Drawing.Image)
        ToolTipTitleItem11.Text = "Quitar todos los filtros."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        Me.BtnFilters.SuperTip = SuperToolTip11
        '
        'BtnJustificar
        '
        Me.BtnJustificar.Caption = "Justify text"
        Me.BtnJustificar.Id = 15
        Me.BtnJustificar.ImageIndex = 14
        Me.BtnJustificar.Name = "BtnJustificar"
        ToolTipTitleItem12.Text = "Justificar texto."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        Me.BtnJustificar.SuperTip = SuperToolTip12
        '
        'BtnFooter
        '
        Me.BtnFooter.Caption = "View footer"
        Me.BtnFooter.Id = 16
        Me.BtnFooter.ImageIndex = 18
        Me.BtnFooter.Name = "BtnFooter"
        ToolTipTitleItem13.Text = "Ver pie de página."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        Me.BtnFooter.SuperTip = SuperToolTip13
        '
        'BtnExcel
        '
        Me.BtnExcel.Caption = "Export to excel"
        Me.BtnExcel.Id = 26
        Me.BtnExcel.ImageIndex = 1
        Me.BtnExcel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportNormal), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportNormalHtml), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportWoFormat, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportPestañas)})
        Me.BtnExcel.Name = "BtnExcel"
        Me.BtnExcel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem14.Text = "Exportar a excel."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        Me.BtnExcel.SuperTip = SuperToolTip14
        '
        'BtnExportNormal
        '
        Me.BtnExportNormal.Caption = "Exportar con formato."
        Me.BtnExportNormal.Id = 27
        Me.BtnExportNormal.Name = "BtnExportNormal"
        '
        'BtnExportNormalHtml
        '
        Me.BtnExportNormalHtml.Caption = "Exportar con formato (modo html)."
        Me.BtnExportNormalHtml.Id = 28
        Me.BtnExportNormalHtml.Name = "BtnExportNormalHtml"
        '
        'BtnExportWoFormat
        '
        Me.BtnExportWoFormat.Caption = "Exportar sin formato."
        Me.BtnExportWoFormat.Id = 29
        Me.BtnExportWoFormat.Name = "BtnExportWoFormat"
        '
        'BtnExportPestañas
        '
        Me.BtnExportPestañas.Caption = "Exportar a múltiples hojas."
        Me.BtnExportPestañas.Id = 30
        Me.BtnExportPestañas.Name = "BtnExportPestañas"
        '
        'BtnHtml
        '
        Me.BtnHtml.Caption = "Export to html"
        Me.BtnHtml.Id = 31
        Me.BtnHtml.ImageIndex = 3
        Me.BtnHtml.Name = "BtnHtml"
        ToolTipTitleItem15.Text = "Exportar a html."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        Me.BtnHtml.SuperTip = SuperToolTip15
        '
        'BtnWord
        '
        Me.BtnWord.Caption = "Export to word"
        Me.BtnWord.Id = 32
        Me.BtnWord.ImageIndex = 7
        Me.BtnWord.Name = "BtnWord"
        ToolTipTitleItem16.Text = "Exportar a word."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        Me.BtnWord.SuperTip = SuperToolTip16
        '
        'BtnPdf
        '
        Me.BtnPdf.Caption = "Export to pdf"
        Me.BtnPdf.Id = 37
        Me.BtnPdf.ImageIndex = 4
        Me.BtnPdf.Name = "BtnPdf"
        ToolTipTitleItem17.Text = "Exportar a pdf."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        Me.BtnPdf.SuperTip = SuperToolTip17
        '
        'BtnEmail
        '
        Me.BtnEmail.Caption = "Email"
        Me.BtnEmail.Id = 34
        Me.BtnEmail.ImageIndex = 25
        Me.BtnEmail.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmailCube), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEmailExcel)})
        Me.BtnEmail.Name = "BtnEmail"
        Me.BtnEmail.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem18.Text = "Exportar y enviar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "por email."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        Me.BtnEmail.SuperTip = SuperToolTip18
        '
        'BtnEmailCube
        '
        Me.BtnEmailCube.Caption = "Enviar un fichero 'cubo'"
        Me.BtnEmailCube.Id = 35
        Me.BtnEmailCube.Name = "BtnEmailCube"
        '
        'BtnEmailExcel
        '
        Me.BtnEmailExcel.Caption = "Enviar un fichero excel"
        Me.BtnEmailExcel.Id = 36
        Me.BtnEmailExcel.Name = "BtnEmailExcel"
        '
        'BtnGraphics
        '
        Me.BtnGraphics.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtnGraphics.Caption = "Graphics module"
        Me.BtnGraphics.Id = 18
        Me.BtnGraphics.ImageIndex = 27
        Me.BtnGraphics.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnLines), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnBars), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnPies), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnBubbles)})
        Me.BtnGraphics.Name = "BtnGraphics"
        Me.BtnGraphics.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem19.Text = "Módulo de gráficos."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        Me.BtnGraphics.SuperTip = SuperToolTip19
        '
        'BtnLines
        '
        Me.BtnLines.Caption = "Líneas."
        Me.BtnLines.Glyph = CType(resources.GetObject("BtnLines.Glyph"), System.Drawing.Image)
        Me.BtnLines.Id = 19
        Me.BtnLines.Name = "BtnLines"
        '
        'BtnBars
        '
        Me.BtnBars.Caption = "Barras."
        Me.BtnBars.Glyph = CType(resources.GetObject("BtnBars.Glyph"), System.Drawing.Image)
        Me.BtnBars.Id = 20
        Me.BtnBars.Name = "BtnBars"
        '
        'BtnPies
        '
        Me.BtnPies.Caption = "Tártas."
        Me.BtnPies.Glyph = CType(resources.GetObject("BtnPies.Glyph"), System.Drawing.Image)
        Me.BtnPies.Id = 21
        Me.BtnPies.Name = "BtnPies"
        '
        'BtnBubbles
        '
        Me.BtnBubbles.Caption = "Burbujas"
        Me.BtnBubbles.Glyph = CType(resources.GetObject("BtnBubbles.Glyph"), System.Drawing.Image)
        Me.BtnBubbles.Id = 22
        Me.BtnBubbles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnRadio), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnVolume)})
        Me.BtnBubbles.Name = "BtnBubbles"
        '
        'BtnRadio
        '
        Me.BtnRadio.Caption = "Por diferencias de radio."
        Me.BtnRadio.Id = 23
        Me.BtnRadio.Name = "BtnRadio"
        '
        'BtnArea
        '
        Me.BtnArea.Caption = "Por diferencias de área."
        Me.BtnArea.Id = 24
        Me.BtnArea.Name = "BtnArea"
        '
        'BtnVolume
        '
        Me.BtnVolume.Caption = "Por diferencias de volumen."
        Me.BtnVolume.Id = 25
        Me.BtnVolume.Name = "BtnVolume"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1010, 32)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 683)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1010, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 32)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 651)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1010, 32)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 651)
        '
        'Image24
        '
        Me.Image24.ImageStream = CType(resources.GetObject("Image24.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image24.TransparentColor = System.Drawing.Color.Transparent
        Me.Image24.Images.SetKeyName(0, "email.png")
        Me.Image24.Images.SetKeyName(1, "excel _2.png")
        Me.Image24.Images.SetKeyName(2, "help.png")
        Me.Image24.Images.SetKeyName(3, "html.png")
        Me.Image24.Images.SetKeyName(4, "pdf.png")
        Me.Image24.Images.SetKeyName(5, "REfresh.png")
        Me.Image24.Images.SetKeyName(6, "telephone.png")
        Me.Image24.Images.SetKeyName(7, "word.png")
        Me.Image24.Images.SetKeyName(8, "arrow.png")
        Me.Image24.Images.SetKeyName(9, "arrow-270.png")
        Me.Image24.Images.SetKeyName(10, "blue-folder-horizontal-open.png")
        Me.Image24.Images.SetKeyName(11, "database-import.png")
        Me.Image24.Images.SetKeyName(12, "disk-black.png")
        Me.Image24.Images.SetKeyName(13, "information.png")
        Me.Image24.Images.SetKeyName(14, "receipt-text.png")
        Me.Image24.Images.SetKeyName(15, "table-export.png")
        Me.Image24.Images.SetKeyName(16, "table-import.png")
        Me.Image24.Images.SetKeyName(17, "printer.png")
        Me.Image24.Images.SetKeyName(18, "footer.png")
        Me.Image24.Images.SetKeyName(19, "Column-Chart-icon.png")
        Me.Image24.Images.SetKeyName(20, "lifebuoy.png")
        Me.Image24.Images.SetKeyName(21, "rotate.png")
        Me.Image24.Images.SetKeyName(22, "format.png")
        Me.Image24.Images.SetKeyName(23, "Themes.png")
        Me.Image24.Images.SetKeyName(24, "Rotate_2.png")
        Me.Image24.Images.SetKeyName(25, "email_attach_2.png")
        Me.Image24.Images.SetKeyName(26, "Funnel_delete.png")
        Me.Image24.Images.SetKeyName(27, "Chart_plus.png")
        '
        'Image16
        '
        Me.Image16.ImageStream = CType(resources.GetObject("Image16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image16.TransparentColor = System.Drawing.Color.Transparent
        Me.Image16.Images.SetKeyName(0, "chart_bar.png")
        Me.Image16.Images.SetKeyName(1, "chart_bullseye.png")
        Me.Image16.Images.SetKeyName(2, "chart_curve.png")
        Me.Image16.Images.SetKeyName(3, "chart_pie.png")
        '
        'frmInformes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Center
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1010, 683)
        Me.Controls.Add(Me.FatTabCnt)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(846, 300)
        Me.Name = "frmInformes"
        Me.Text = "Informes {Simmix}"
        CType(Me.FatTabCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FatTabCnt As FarsiLibrary.Win.FATabStrip
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtnAbrir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnFormat As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnAbrirFormato As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnGuardarFormato As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnRotate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnCollapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnOrdenarAbajo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnOrdenDer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnQuitarOrden As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnJustificar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnFooter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnGraphics As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnLines As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnBars As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnPies As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnBubbles As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnRadio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnVolume As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExcel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnExportNormal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportNormalHtml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportWoFormat As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportPestañas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnHtml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnWord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnEmail As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BtnEmailCube As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnEmailExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Image24 As System.Windows.Forms.ImageList
    Friend WithEvents BtnPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Image16 As System.Windows.Forms.ImageList
End Class
End Namespace
