Partial Class frmGridCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGridCoberturas))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnConcesion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarChkFormato = New DevExpress.XtraBars.BarEditItem()
        Me.chkFormato = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BtnExportar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnCerrar = New DevExpress.XtraBars.BarButtonItem()
        Me.GalleryDropDown1 = New DevExpress.XtraBars.Ribbon.GalleryDropDown(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grdDatos = New DevExpress.XtraGrid.GridControl()
        Me.grvDatos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.advBandedGridView1 = New DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView()
        Me.gridMarca = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colMarca = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos5 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos5 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc5 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc5 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos5 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob5 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob5 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos10 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos10 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc10 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc10 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos10 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob10 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob10 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos15 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos15 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos15 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos20 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos20 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos20 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos25 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos25 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc25 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc25 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos25 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob25 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob25 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos30 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos30 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc30 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc30 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos30 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob30 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob30 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos35 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos35 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc35 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc35 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos35 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob35 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob35 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos40 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos40 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc40 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc40 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos40 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob40 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob40 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos45 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos45 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc45 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc45 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos45 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob45 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob45 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos50 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos50 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc50 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc50 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos50 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob50 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob50 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos55 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos55 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc55 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc55 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos55 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob55 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob55 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMenos60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMenos60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMerc60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMerc60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMenos60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPob60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPob60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridMas60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.gridMercMas60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenMercMas60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colMercMas60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.gridPobMas60 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colPorcenPobMas60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPobMas60 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFormato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.advBandedGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageUsers
        '
        Me.ImageUsers.ImageStream = CType(resources.GetObject("ImageUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUsers.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageUsers.Images.SetKeyName(0, "add_user.ico")
        Me.ImageUsers.Images.SetKeyName(1, "edit_user.ico")
        Me.ImageUsers.Images.SetKeyName(2, "offline_user.ico")
        Me.ImageUsers.Images.SetKeyName(3, "remove_user.ico")
        Me.ImageUsers.Images.SetKeyName(4, "send.ico")
        Me.ImageUsers.Images.SetKeyName(5, "upload.ico")
        Me.ImageUsers.Images.SetKeyName(6, "user.ico")
        Me.ImageUsers.Images.SetKeyName(7, "user_group.ico")
        '
        'Image48
        '
        Me.Image48.ImageStream = CType(resources.GetObject("Image48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image48.TransparentColor = System.Drawing.Color.Transparent
        Me.Image48.Images.SetKeyName(0, "Windows-Turn-Off-48x48.png")
        Me.Image48.Images.SetKeyName(1, "table-add-icon.png")
        Me.Image48.Images.SetKeyName(2, "table-delete-icon.png")
        Me.Image48.Images.SetKeyName(3, "table-edit-icon.png")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.Image48
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnConcesion, Me.BtnExportar, Me.BarBtnCerrar, Me.BarChkFormato})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 8
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.chkFormato})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnConcesion), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkFormato), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnExportar, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnConcesion
        '
        Me.BtnConcesion.Caption = "SOLMENEX MÓVIL, S.L."
        Me.BtnConcesion.Enabled = False
        Me.BtnConcesion.Id = 3
        Me.BtnConcesion.ItemAppearance.Normal.Font = New System.Drawing.Font("Arial Narrow", 15.0!, System.Drawing.FontStyle.Bold)
        Me.BtnConcesion.ItemAppearance.Normal.ForeColor = System.Drawing.Color.CadetBlue
        Me.BtnConcesion.ItemAppearance.Normal.Options.UseFont = True
        Me.BtnConcesion.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BtnConcesion.Name = "BtnConcesion"
        '
        'BarChkFormato
        '
        Me.BarChkFormato.Caption = "Población en millones"
        Me.BarChkFormato.Edit = Me.chkFormato
        Me.BarChkFormato.EditWidth = 20
        Me.BarChkFormato.Id = 7
        Me.BarChkFormato.Name = "BarChkFormato"
        Me.BarChkFormato.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'chkFormato
        '
        Me.chkFormato.AutoHeight = False
        Me.chkFormato.Name = "chkFormato"
        Me.chkFormato.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'BtnExportar
        '
        Me.BtnExportar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.BtnExportar.Caption = "Vista preliminar + exportar"
        Me.BtnExportar.Glyph = CType(resources.GetObject("BtnExportar.Glyph"), System.Drawing.Image)
        Me.BtnExportar.Id = 4
        Me.BtnExportar.Name = "BtnExportar"
        '
        'BarBtnCerrar
        '
        Me.BarBtnCerrar.ActAsDropDown = True
        Me.BarBtnCerrar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.BarBtnCerrar.Caption = "Cerrar"
        Me.BarBtnCerrar.DropDownControl = Me.GalleryDropDown1
        Me.BarBtnCerrar.Glyph = CType(resources.GetObject("BarBtnCerrar.Glyph"), System.Drawing.Image)
        Me.BarBtnCerrar.Id = 5
        Me.BarBtnCerrar.Name = "BarBtnCerrar"
        '
        'GalleryDropDown1
        '
        Me.GalleryDropDown1.Manager = Me.BarManager1
        Me.GalleryDropDown1.Name = "GalleryDropDown1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(870, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 574)
        Me.barDockControlBottom.Size = New System.Drawing.Size(870, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 534)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(870, 40)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 534)
        '
        'grdDatos
        '
        Me.grdDatos.Location = New System.Drawing.Point(-12, 199)
        Me.grdDatos.MainView = Me.grvDatos
        Me.grdDatos.Name = "grdDatos"
        Me.grdDatos.Size = New System.Drawing.Size(862, 202)
        Me.grdDatos.TabIndex = 15
        Me.grdDatos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDatos})
        Me.grdDatos.Visible = False
        '
        'grvDatos
        '
        Me.grvDatos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.grvDatos.GridControl = Me.grdDatos
        Me.grvDatos.Name = "grvDatos"
        Me.grvDatos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvDatos.OptionsBehavior.ReadOnly = True
        Me.grvDatos.OptionsSelection.UseIndicatorForSelection = False
        Me.grvDatos.OptionsView.ColumnAutoWidth = False
        Me.grvDatos.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDatos.OptionsView.EnableAppearanceOddRow = True
        Me.grvDatos.OptionsView.ShowGroupPanel = False
        '
        'gridControl1
        '
        Me.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridControl1.Location = New System.Drawing.Point(0, 40)
        Me.gridControl1.MainView = Me.advBandedGridView1
        Me.gridControl1.Name = "gridControl1"
        Me.gridControl1.Size = New System.Drawing.Size(870, 534)
        Me.gridControl1.TabIndex = 4
        Me.gridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.advBandedGridView1})
        '
        'advBandedGridView1
        '
        Me.advBandedGridView1.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMarca, Me.gridMenos5, Me.gridMenos10, Me.gridMenos15, Me.gridMenos20, Me.gridMenos25, Me.gridMenos30, Me.gridMenos35, Me.gridMenos40, Me.gridMenos45, Me.gridMenos50, Me.gridMenos55, Me.gridMenos60, Me.gridMas60})
        Me.advBandedGridView1.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colMarca, Me.colPorcenMerc5, Me.colPorcenPob5, Me.colMerc5, Me.colPob5, Me.colPorcenMerc10, Me.colPorcenPob10, Me.colMerc10, Me.colPob10, Me.colPorcenMerc15, Me.colPorcenPob15, Me.colMerc15, Me.colPob15, Me.colPorcenMerc20, Me.colPorcenPob20, Me.colMerc20, Me.colPob20, Me.colPorcenMerc25, Me.colPorcenPob25, Me.colMerc25, Me.colPob25, Me.colPorcenMerc30, Me.colPorcenPob30, Me.colMerc30, Me.colPob30, Me.colPorcenMerc35, Me.colPorcenPob35, Me.colMerc35, Me.colPob35, Me.colPorcenMerc40, Me.colPorcenPob40, Me.colMerc40, Me.colPob40, Me.colPorcenMerc45, Me.colPorcenPob45, Me.colMerc45, Me.colPob45, Me.colPorcenMerc50, Me.colPorcenPob50, Me.colMerc50, Me.colPob50, Me.colPorcenMerc55, Me.colPorcenPob55, Me.colMerc55, Me.colPob55, Me.colPorcenMerc60, Me.colPorcenPob60, Me.colMerc60, Me.colPob60, Me.colPorcenMercMas60, Me.colPorcenPobMas60, Me.colMercMas60, Me.colPobMas60})
        Me.advBandedGridView1.GridControl = Me.gridControl1
        Me.advBandedGridView1.Name = "advBandedGridView1"
        Me.advBandedGridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advBandedGridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.advBandedGridView1.OptionsBehavior.Editable = False
        Me.advBandedGridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.advBandedGridView1.OptionsView.EnableAppearanceOddRow = True
        Me.advBandedGridView1.OptionsView.ShowColumnHeaders = False
        Me.advBandedGridView1.OptionsView.ShowFooter = True
        Me.advBandedGridView1.OptionsView.ShowGroupPanel = False
        Me.advBandedGridView1.RowSeparatorHeight = 1
        '
        'gridMarca
        '
        Me.gridMarca.Caption = "Marca"
        Me.gridMarca.Columns.Add(Me.colMarca)
        Me.gridMarca.Name = "gridMarca"
        Me.gridMarca.VisibleIndex = 0
        Me.gridMarca.Width = 75
        '
        'colMarca
        '
        Me.colMarca.FieldName = "Marca"
        Me.colMarca.Name = "colMarca"
        Me.colMarca.OptionsColumn.ShowCaption = False
        Me.colMarca.Visible = True
        '
        'gridMenos5
        '
        Me.gridMenos5.Caption = "<5 min"
        Me.gridMenos5.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos5, Me.gridPobMenos5})
        Me.gridMenos5.Name = "gridMenos5"
        Me.gridMenos5.VisibleIndex = 1
        Me.gridMenos5.Width = 150
        '
        'gridMercMenos5
        '
        Me.gridMercMenos5.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridMercMenos5.AppearanceHeader.Options.UseFont = True
        Me.gridMercMenos5.Caption = "Merc."
        Me.gridMercMenos5.Columns.Add(Me.colPorcenMerc5)
        Me.gridMercMenos5.Columns.Add(Me.colMerc5)
        Me.gridMercMenos5.Name = "gridMercMenos5"
        Me.gridMercMenos5.VisibleIndex = 0
        Me.gridMercMenos5.Width = 75
        '
        'colPorcenMerc5
        '
        Me.colPorcenMerc5.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc5.FieldName = "PorcenMerc5"
        Me.colPorcenMerc5.Name = "colPorcenMerc5"
        Me.colPorcenMerc5.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc5.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Average, "PorcenMerc5", "PRO={0:p}")})
        Me.colPorcenMerc5.Visible = True
        '
        'colMerc5
        '
        Me.colMerc5.FieldName = "Merc5"
        Me.colMerc5.Name = "colMerc5"
        Me.colMerc5.OptionsColumn.ShowCaption = False
        Me.colMerc5.RowIndex = 1
        Me.colMerc5.Visible = True
        '
        'gridPobMenos5
        '
        Me.gridPobMenos5.Caption = "Pob."
        Me.gridPobMenos5.Columns.Add(Me.colPorcenPob5)
        Me.gridPobMenos5.Columns.Add(Me.colPob5)
        Me.gridPobMenos5.Name = "gridPobMenos5"
        Me.gridPobMenos5.VisibleIndex = 1
        Me.gridPobMenos5.Width = 75
        '
        'colPorcenPob5
        '
        Me.colPorcenPob5.DisplayFormat.FormatString = "p"
        Me.colPorcenPob5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob5.FieldName = "PorcenPob5"
        Me.colPorcenPob5.Name = "colPorcenPob5"
        Me.colPorcenPob5.OptionsColumn.ShowCaption = False
        Me.colPorcenPob5.Visible = True
        '
        'colPob5
        '
        Me.colPob5.FieldName = "Pob5"
        Me.colPob5.Name = "colPob5"
        Me.colPob5.OptionsColumn.ShowCaption = False
        Me.colPob5.RowIndex = 1
        Me.colPob5.Visible = True
        '
        'gridMenos10
        '
        Me.gridMenos10.Caption = "<10 min"
        Me.gridMenos10.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos10, Me.gridPobMenos10})
        Me.gridMenos10.Name = "gridMenos10"
        Me.gridMenos10.VisibleIndex = 2
        Me.gridMenos10.Width = 150
        '
        'gridMercMenos10
        '
        Me.gridMercMenos10.Caption = "Merc."
        Me.gridMercMenos10.Columns.Add(Me.colPorcenMerc10)
        Me.gridMercMenos10.Columns.Add(Me.colMerc10)
        Me.gridMercMenos10.Name = "gridMercMenos10"
        Me.gridMercMenos10.VisibleIndex = 0
        Me.gridMercMenos10.Width = 75
        '
        'colPorcenMerc10
        '
        Me.colPorcenMerc10.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc10.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc10.FieldName = "PorcenMerc10"
        Me.colPorcenMerc10.Name = "colPorcenMerc10"
        Me.colPorcenMerc10.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc10.Visible = True
        '
        'colMerc10
        '
        Me.colMerc10.FieldName = "Merc10"
        Me.colMerc10.Name = "colMerc10"
        Me.colMerc10.OptionsColumn.ShowCaption = False
        Me.colMerc10.RowIndex = 1
        Me.colMerc10.Visible = True
        '
        'gridPobMenos10
        '
        Me.gridPobMenos10.Caption = "Pob."
        Me.gridPobMenos10.Columns.Add(Me.colPorcenPob10)
        Me.gridPobMenos10.Columns.Add(Me.colPob10)
        Me.gridPobMenos10.Name = "gridPobMenos10"
        Me.gridPobMenos10.VisibleIndex = 1
        Me.gridPobMenos10.Width = 75
        '
        'colPorcenPob10
        '
        Me.colPorcenPob10.DisplayFormat.FormatString = "p"
        Me.colPorcenPob10.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob10.FieldName = "PorcenPob10"
        Me.colPorcenPob10.Name = "colPorcenPob10"
        Me.colPorcenPob10.OptionsColumn.ShowCaption = False
        Me.colPorcenPob10.Visible = True
        '
        'colPob10
        '
        Me.colPob10.FieldName = "Pob10"
        Me.colPob10.Name = "colPob10"
        Me.colPob10.OptionsColumn.ShowCaption = False
        Me.colPob10.RowIndex = 1
        Me.colPob10.Visible = True
        '
        'gridMenos15
        '
        Me.gridMenos15.Caption = "<15 min"
        Me.gridMenos15.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos15, Me.gridPobMenos15})
        Me.gridMenos15.Name = "gridMenos15"
        Me.gridMenos15.VisibleIndex = 3
        Me.gridMenos15.Width = 150
        '
        'gridMercMenos15
        '
        Me.gridMercMenos15.Caption = "Merc."
        Me.gridMercMenos15.Columns.Add(Me.colPorcenMerc15)
        Me.gridMercMenos15.Columns.Add(Me.colMerc15)
        Me.gridMercMenos15.Name = "gridMercMenos15"
        Me.gridMercMenos15.VisibleIndex = 0
        Me.gridMercMenos15.Width = 75
        '
        'colPorcenMerc15
        '
        Me.colPorcenMerc15.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc15.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc15.FieldName = "PorcenMerc15"
        Me.colPorcenMerc15.Name = "colPorcenMerc15"
        Me.colPorcenMerc15.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc15.Visible = True
        '
        'colMerc15
        '
        Me.colMerc15.FieldName = "Merc15"
        Me.colMerc15.Name = "colMerc15"
        Me.colMerc15.OptionsColumn.ShowCaption = False
        Me.colMerc15.RowIndex = 1
        Me.colMerc15.Visible = True
        '
        'gridPobMenos15
        '
        Me.gridPobMenos15.Caption = "Pob."
        Me.gridPobMenos15.Columns.Add(Me.colPorcenPob15)
        Me.gridPobMenos15.Columns.Add(Me.colPob15)
        Me.gridPobMenos15.Name = "gridPobMenos15"
        Me.gridPobMenos15.VisibleIndex = 1
        Me.gridPobMenos15.Width = 75
        '
        'colPorcenPob15
        '
        Me.colPorcenPob15.DisplayFormat.FormatString = "p"
        Me.colPorcenPob15.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob15.FieldName = "PorcenPob15"
        Me.colPorcenPob15.Name = "colPorcenPob15"
        Me.colPorcenPob15.OptionsColumn.ShowCaption = False
        Me.colPorcenPob15.Visible = True
        '
        'colPob15
        '
        Me.colPob15.FieldName = "Pob15"
        Me.colPob15.Name = "colPob15"
        Me.colPob15.OptionsColumn.ShowCaption = False
        Me.colPob15.RowIndex = 1
        Me.colPob15.Visible = True
        '
        'gridMenos20
        '
        Me.gridMenos20.Caption = "<20 min"
        Me.gridMenos20.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos20, Me.gridPobMenos20})
        Me.gridMenos20.Name = "gridMenos20"
        Me.gridMenos20.VisibleIndex = 4
        Me.gridMenos20.Width = 150
        '
        'gridMercMenos20
        '
        Me.gridMercMenos20.Caption = "Merc."
        Me.gridMercMenos20.Columns.Add(Me.colPorcenMerc20)
        Me.gridMercMenos20.Columns.Add(Me.colMerc20)
        Me.gridMercMenos20.Name = "gridMercMenos20"
        Me.gridMercMenos20.VisibleIndex = 0
        Me.gridMercMenos20.Width = 75
        '
        'colPorcenMerc20
        '
        Me.colPorcenMerc20.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc20.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc20.FieldName = "PorcenMerc20"
        Me.colPorcenMerc20.Name = "colPorcenMerc20"
        Me.colPorcenMerc20.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc20.Visible = True
        '
        'colMerc20
        '
        Me.colMerc20.FieldName = "Merc20"
        Me.colMerc20.Name = "colMerc20"
        Me.colMerc20.OptionsColumn.ShowCaption = False
        Me.colMerc20.RowIndex = 1
        Me.colMerc20.Visible = True
        '
        'gridPobMenos20
        '
        Me.gridPobMenos20.Caption = "Pob."
        Me.gridPobMenos20.Columns.Add(Me.colPorcenPob20)
        Me.gridPobMenos20.Columns.Add(Me.colPob20)
        Me.gridPobMenos20.Name = "gridPobMenos20"
        Me.gridPobMenos20.VisibleIndex = 1
        Me.gridPobMenos20.Width = 75
        '
        'colPorcenPob20
        '
        Me.colPorcenPob20.DisplayFormat.FormatString = "p"
        Me.colPorcenPob20.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob20.FieldName = "PorcenPob20"
        Me.colPorcenPob20.Name = "colPorcenPob20"
        Me.colPorcenPob20.OptionsColumn.ShowCaption = False
        Me.colPorcenPob20.Visible = True
        '
        'colPob20
        '
        Me.colPob20.FieldName = "Pob20"
        Me.colPob20.Name = "colPob20"
        Me.colPob20.OptionsColumn.ShowCaption = False
        Me.colPob20.RowIndex = 1
        Me.colPob20.Visible = True
        '
        'gridMenos25
        '
        Me.gridMenos25.Caption = "<25 min"
        Me.gridMenos25.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos25, Me.gridPobMenos25})
        Me.gridMenos25.Name = "gridMenos25"
        Me.gridMenos25.VisibleIndex = 5
        Me.gridMenos25.Width = 150
        '
        'gridMercMenos25
        '
        Me.gridMercMenos25.Caption = "Merc."
        Me.gridMercMenos25.Columns.Add(Me.colPorcenMerc25)
        Me.gridMercMenos25.Columns.Add(Me.colMerc25)
        Me.gridMercMenos25.Name = "gridMercMenos25"
        Me.gridMercMenos25.VisibleIndex = 0
        Me.gridMercMenos25.Width = 75
        '
        'colPorcenMerc25
        '
        Me.colPorcenMerc25.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc25.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc25.FieldName = "PorcenMerc25"
        Me.colPorcenMerc25.Name = "colPorcenMerc25"
        Me.colPorcenMerc25.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc25.Visible = True
        '
        'colMerc25
        '
        Me.colMerc25.FieldName = "Merc25"
        Me.colMerc25.Name = "colMerc25"
        Me.colMerc25.OptionsColumn.ShowCaption = False
        Me.colMerc25.RowIndex = 1
        Me.colMerc25.Visible = True
        '
        'gridPobMenos25
        '
        Me.gridPobMenos25.Caption = "Pob."
        Me.gridPobMenos25.Columns.Add(Me.colPorcenPob25)
        Me.gridPobMenos25.Columns.Add(Me.colPob25)
        Me.gridPobMenos25.Name = "gridPobMenos25"
        Me.gridPobMenos25.VisibleIndex = 1
        Me.gridPobMenos25.Width = 75
        '
        'colPorcenPob25
        '
        Me.colPorcenPob25.DisplayFormat.FormatString = "p"
        Me.colPorcenPob25.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob25.FieldName = "PorcenPob25"
        Me.colPorcenPob25.Name = "colPorcenPob25"
        Me.colPorcenPob25.OptionsColumn.ShowCaption = False
        Me.colPorcenPob25.Visible = True
        '
        'colPob25
        '
        Me.colPob25.FieldName = "Pob25"
        Me.colPob25.Name = "colPob25"
        Me.colPob25.OptionsColumn.ShowCaption = False
        Me.colPob25.RowIndex = 1
        Me.colPob25.Visible = True
        '
        'gridMenos30
        '
        Me.gridMenos30.Caption = "<30 min"
        Me.gridMenos30.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos30, Me.gridPobMenos30})
        Me.gridMenos30.Name = "gridMenos30"
        Me.gridMenos30.VisibleIndex = 6
        Me.gridMenos30.Width = 150
        '
        'gridMercMenos30
        '
        Me.gridMercMenos30.Caption = "Merc."
        Me.gridMercMenos30.Columns.Add(Me.colPorcenMerc30)
        Me.gridMercMenos30.Columns.Add(Me.colMerc30)
        Me.gridMercMenos30.Name = "gridMercMenos30"
        Me.gridMercMenos30.VisibleIndex = 0
        Me.gridMercMenos30.Width = 75
        '
        'colPorcenMerc30
        '
        Me.colPorcenMerc30.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc30.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc30.FieldName = "PorcenMerc30"
        Me.colPorcenMerc30.Name = "colPorcenMerc30"
        Me.colPorcenMerc30.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc30.Visible = True
        '
        'colMerc30
        '
        Me.colMerc30.FieldName = "Merc30"
        Me.colMerc30.Name = "colMerc30"
        Me.colMerc30.OptionsColumn.ShowCaption = False
        Me.colMerc30.RowIndex = 1
        Me.colMerc30.Visible = True
        '
        'gridPobMenos30
        '
        Me.gridPobMenos30.Caption = "Pob."
        Me.gridPobMenos30.Columns.Add(Me.colPorcenPob30)
        Me.gridPobMenos30.Columns.Add(Me.colPob30)
        Me.gridPobMenos30.Name = "gridPobMenos30"
        Me.gridPobMenos30.VisibleIndex = 1
        Me.gridPobMenos30.Width = 75
        '
        'colPorcenPob30
        '
        Me.colPorcenPob30.DisplayFormat.FormatString = "p"
        Me.colPorcenPob30.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob30.FieldName = "PorcenPob30"
        Me.colPorcenPob30.Name = "colPorcenPob30"
        Me.colPorcenPob30.OptionsColumn.ShowCaption = False
        Me.colPorcenPob30.Visible = True
        '
        'colPob30
        '
        Me.colPob30.FieldName = "Pob30"
        Me.colPob30.Name = "colPob30"
        Me.colPob30.OptionsColumn.ShowCaption = False
        Me.colPob30.RowIndex = 1
        Me.colPob30.Visible = True
        '
        'gridMenos35
        '
        Me.gridMenos35.Caption = "<35 min"
        Me.gridMenos35.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos35, Me.gridPobMenos35})
        Me.gridMenos35.Name = "gridMenos35"
        Me.gridMenos35.VisibleIndex = 7
        Me.gridMenos35.Width = 150
        '
        'gridMercMenos35
        '
        Me.gridMercMenos35.Caption = "Merc."
        Me.gridMercMenos35.Columns.Add(Me.colPorcenMerc35)
        Me.gridMercMenos35.Columns.Add(Me.colMerc35)
        Me.gridMercMenos35.Name = "gridMercMenos35"
        Me.gridMercMenos35.VisibleIndex = 0
        Me.gridMercMenos35.Width = 75
        '
        'colPorcenMerc35
        '
        Me.colPorcenMerc35.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc35.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc35.FieldName = "PorcenMerc35"
        Me.colPorcenMerc35.Name = "colPorcenMerc35"
        Me.colPorcenMerc35.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc35.Visible = True
        '
        'colMerc35
        '
        Me.colMerc35.FieldName = "Merc35"
        Me.colMerc35.Name = "colMerc35"
        Me.colMerc35.OptionsColumn.ShowCaption = False
        Me.colMerc35.RowIndex = 1
        Me.colMerc35.Visible = True
        '
        'gridPobMenos35
        '
        Me.gridPobMenos35.Caption = "Pob."
        Me.gridPobMenos35.Columns.Add(Me.colPorcenPob35)
        Me.gridPobMenos35.Columns.Add(Me.colPob35)
        Me.gridPobMenos35.Name = "gridPobMenos35"
        Me.gridPobMenos35.VisibleIndex = 1
        Me.gridPobMenos35.Width = 75
        '
        'colPorcenPob35
        '
        Me.colPorcenPob35.DisplayFormat.FormatString = "p"
        Me.colPorcenPob35.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob35.FieldName = "PorcenPob35"
        Me.colPorcenPob35.Name = "colPorcenPob35"
        Me.colPorcenPob35.OptionsColumn.ShowCaption = False
        Me.colPorcenPob35.Visible = True
        '
        'colPob35
        '
        Me.colPob35.FieldName = "Pob35"
        Me.colPob35.Name = "colPob35"
        Me.colPob35.OptionsColumn.ShowCaption = False
        Me.colPob35.RowIndex = 1
        Me.colPob35.Visible = True
        '
        'gridMenos40
        '
        Me.gridMenos40.Caption = "<40 min"
        Me.gridMenos40.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos40, Me.gridPobMenos40})
        Me.gridMenos40.Name = "gridMenos40"
        Me.gridMenos40.VisibleIndex = 8
        Me.gridMenos40.Width = 150
        '
        'gridMercMenos40
        '
        Me.gridMercMenos40.Caption = "Merc."
        Me.gridMercMenos40.Columns.Add(Me.colPorcenMerc40)
        Me.gridMercMenos40.Columns.Add(Me.colMerc40)
        Me.gridMercMenos40.Name = "gridMercMenos40"
        Me.gridMercMenos40.VisibleIndex = 0
        Me.gridMercMenos40.Width = 75
        '
        'colPorcenMerc40
        '
        Me.colPorcenMerc40.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc40.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc40.FieldName = "PorcenMerc40"
        Me.colPorcenMerc40.Name = "colPorcenMerc40"
        Me.colPorcenMerc40.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc40.Visible = True
        '
        'colMerc40
        '
        Me.colMerc40.FieldName = "Merc40"
        Me.colMerc40.Name = "colMerc40"
        Me.colMerc40.OptionsColumn.ShowCaption = False
        Me.colMerc40.RowIndex = 1
        Me.colMerc40.Visible = True
        '
        'gridPobMenos40
        '
        Me.gridPobMenos40.Caption = "Pob."
        Me.gridPobMenos40.Columns.Add(Me.colPorcenPob40)
        Me.gridPobMenos40.Columns.Add(Me.colPob40)
        Me.gridPobMenos40.Name = "gridPobMenos40"
        Me.gridPobMenos40.VisibleIndex = 1
        Me.gridPobMenos40.Width = 75
        '
        'colPorcenPob40
        '
        Me.colPorcenPob40.DisplayFormat.FormatString = "p"
        Me.colPorcenPob40.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob40.FieldName = "PorcenPob40"
        Me.colPorcenPob40.Name = "colPorcenPob40"
        Me.colPorcenPob40.OptionsColumn.ShowCaption = False
        Me.colPorcenPob40.Visible = True
        '
        'colPob40
        '
        Me.colPob40.FieldName = "Pob40"
        Me.colPob40.Name = "colPob40"
        Me.colPob40.OptionsColumn.ShowCaption = False
        Me.colPob40.RowIndex = 1
        Me.colPob40.Visible = True
        '
        'gridMenos45
        '
        Me.gridMenos45.Caption = "<45 min"
        Me.gridMenos45.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos45, Me.gridPobMenos45})
        Me.gridMenos45.Name = "gridMenos45"
        Me.gridMenos45.VisibleIndex = 9
        Me.gridMenos45.Width = 150
        '
        'gridMercMenos45
        '
        Me.gridMercMenos45.Caption = "Merc."
        Me.gridMercMenos45.Columns.Add(Me.colPorcenMerc45)
        Me.gridMercMenos45.Columns.Add(Me.colMerc45)
        Me.gridMercMenos45.Name = "gridMercMenos45"
        Me.gridMercMenos45.VisibleIndex = 0
        Me.gridMercMenos45.Width = 75
        '
        'colPorcenMerc45
        '
        Me.colPorcenMerc45.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc45.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc45.FieldName = "PorcenMerc45"
        Me.colPorcenMerc45.Name = "colPorcenMerc45"
        Me.colPorcenMerc45.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc45.Visible = True
        '
        'colMerc45
        '
        Me.colMerc45.FieldName = "Merc45"
        Me.colMerc45.Name = "colMerc45"
        Me.colMerc45.OptionsColumn.ShowCaption = False
        Me.colMerc45.RowIndex = 1
        Me.colMerc45.Visible = True
        '
        'gridPobMenos45
        '
        Me.gridPobMenos45.Caption = "Pob."
        Me.gridPobMenos45.Columns.Add(Me.colPorcenPob45)
        Me.gridPobMenos45.Columns.Add(Me.colPob45)
        Me.gridPobMenos45.Name = "gridPobMenos45"
        Me.gridPobMenos45.VisibleIndex = 1
        Me.gridPobMenos45.Width = 75
        '
        'colPorcenPob45
        '
        Me.colPorcenPob45.DisplayFormat.FormatString = "p"
        Me.colPorcenPob45.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob45.FieldName = "PorcenPob45"
        Me.colPorcenPob45.Name = "colPorcenPob45"
        Me.colPorcenPob45.OptionsColumn.ShowCaption = False
        Me.colPorcenPob45.Visible = True
        '
        'colPob45
        '
        Me.colPob45.FieldName = "Pob45"
        Me.colPob45.Name = "colPob45"
        Me.colPob45.OptionsColumn.ShowCaption = False
        Me.colPob45.RowIndex = 1
        Me.colPob45.Visible = True
        '
        'gridMenos50
        '
        Me.gridMenos50.Caption = "<50 min"
        Me.gridMenos50.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos50, Me.gridPobMenos50})
        Me.gridMenos50.Name = "gridMenos50"
        Me.gridMenos50.VisibleIndex = 10
        Me.gridMenos50.Width = 150
        '
        'gridMercMenos50
        '
        Me.gridMercMenos50.Caption = "Merc."
        Me.gridMercMenos50.Columns.Add(Me.colPorcenMerc50)
        Me.gridMercMenos50.Columns.Add(Me.colMerc50)
        Me.gridMercMenos50.Name = "gridMercMenos50"
        Me.gridMercMenos50.VisibleIndex = 0
        Me.gridMercMenos50.Width = 75
        '
        'colPorcenMerc50
        '
        Me.colPorcenMerc50.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc50.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc50.FieldName = "PorcenMerc50"
        Me.colPorcenMerc50.Name = "colPorcenMerc50"
        Me.colPorcenMerc50.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc50.Visible = True
        '
        'colMerc50
        '
        Me.colMerc50.FieldName = "Merc50"
        Me.colMerc50.Name = "colMerc50"
        Me.colMerc50.OptionsColumn.ShowCaption = False
        Me.colMerc50.RowIndex = 1
        Me.colMerc50.Visible = True
        '
        'gridPobMenos50
        '
        Me.gridPobMenos50.Caption = "Pob."
        Me.gridPobMenos50.Columns.Add(Me.colPorcenPob50)
        Me.gridPobMenos50.Columns.Add(Me.colPob50)
        Me.gridPobMenos50.Name = "gridPobMenos50"
        Me.gridPobMenos50.VisibleIndex = 1
        Me.gridPobMenos50.Width = 75
        '
        'colPorcenPob50
        '
        Me.colPorcenPob50.DisplayFormat.FormatString = "p"
        Me.colPorcenPob50.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob50.FieldName = "PorcenPob50"
        Me.colPorcenPob50.Name = "colPorcenPob50"
        Me.colPorcenPob50.OptionsColumn.ShowCaption = False
        Me.colPorcenPob50.Visible = True
        '
        'colPob50
        '
        Me.colPob50.FieldName = "Pob50"
        Me.colPob50.Name = "colPob50"
        Me.colPob50.OptionsColumn.ShowCaption = False
        Me.colPob50.RowIndex = 1
        Me.colPob50.Visible = True
        '
        'gridMenos55
        '
        Me.gridMenos55.Caption = "<55 min"
        Me.gridMenos55.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos55, Me.gridPobMenos55})
        Me.gridMenos55.Name = "gridMenos55"
        Me.gridMenos55.VisibleIndex = 11
        Me.gridMenos55.Width = 150
        '
        'gridMercMenos55
        '
        Me.gridMercMenos55.Caption = "Merc."
        Me.gridMercMenos55.Columns.Add(Me.colPorcenMerc55)
        Me.gridMercMenos55.Columns.Add(Me.colMerc55)
        Me.gridMercMenos55.Name = "gridMercMenos55"
        Me.gridMercMenos55.VisibleIndex = 0
        Me.gridMercMenos55.Width = 75
        '
        'colPorcenMerc55
        '
        Me.colPorcenMerc55.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc55.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc55.FieldName = "PorcenMerc55"
        Me.colPorcenMerc55.Name = "colPorcenMerc55"
        Me.colPorcenMerc55.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc55.Visible = True
        '
        'colMerc55
        '
        Me.colMerc55.FieldName = "Merc55"
        Me.colMerc55.Name = "colMerc55"
        Me.colMerc55.OptionsColumn.ShowCaption = False
        Me.colMerc55.RowIndex = 1
        Me.colMerc55.Visible = True
        '
        'gridPobMenos55
        '
        Me.gridPobMenos55.Caption = "Pob."
        Me.gridPobMenos55.Columns.Add(Me.colPorcenPob55)
        Me.gridPobMenos55.Columns.Add(Me.colPob55)
        Me.gridPobMenos55.Name = "gridPobMenos55"
        Me.gridPobMenos55.VisibleIndex = 1
        Me.gridPobMenos55.Width = 75
        '
        'colPorcenPob55
        '
        Me.colPorcenPob55.DisplayFormat.FormatString = "p"
        Me.colPorcenPob55.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob55.FieldName = "PorcenPob55"
        Me.colPorcenPob55.Name = "colPorcenPob55"
        Me.colPorcenPob55.OptionsColumn.ShowCaption = False
        Me.colPorcenPob55.Visible = True
        '
        'colPob55
        '
        Me.colPob55.FieldName = "Pob55"
        Me.colPob55.Name = "colPob55"
        Me.colPob55.OptionsColumn.ShowCaption = False
        Me.colPob55.RowIndex = 1
        Me.colPob55.Visible = True
        '
        'gridMenos60
        '
        Me.gridMenos60.Caption = "<60 min"
        Me.gridMenos60.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMenos60, Me.gridPobMenos60})
        Me.gridMenos60.Name = "gridMenos60"
        Me.gridMenos60.VisibleIndex = 12
        Me.gridMenos60.Width = 150
        '
        'gridMercMenos60
        '
        Me.gridMercMenos60.Caption = "Merc."
        Me.gridMercMenos60.Columns.Add(Me.colPorcenMerc60)
        Me.gridMercMenos60.Columns.Add(Me.colMerc60)
        Me.gridMercMenos60.Name = "gridMercMenos60"
        Me.gridMercMenos60.VisibleIndex = 0
        Me.gridMercMenos60.Width = 75
        '
        'colPorcenMerc60
        '
        Me.colPorcenMerc60.DisplayFormat.FormatString = "p"
        Me.colPorcenMerc60.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMerc60.FieldName = "PorcenMerc60"
        Me.colPorcenMerc60.Name = "colPorcenMerc60"
        Me.colPorcenMerc60.OptionsColumn.ShowCaption = False
        Me.colPorcenMerc60.Visible = True
        '
        'colMerc60
        '
        Me.colMerc60.FieldName = "Merc60"
        Me.colMerc60.Name = "colMerc60"
        Me.colMerc60.OptionsColumn.ShowCaption = False
        Me.colMerc60.RowIndex = 1
        Me.colMerc60.Visible = True
        '
        'gridPobMenos60
        '
        Me.gridPobMenos60.Caption = "Pob."
        Me.gridPobMenos60.Columns.Add(Me.colPorcenPob60)
        Me.gridPobMenos60.Columns.Add(Me.colPob60)
        Me.gridPobMenos60.Name = "gridPobMenos60"
        Me.gridPobMenos60.VisibleIndex = 1
        Me.gridPobMenos60.Width = 75
        '
        'colPorcenPob60
        '
        Me.colPorcenPob60.DisplayFormat.FormatString = "p"
        Me.colPorcenPob60.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPob60.FieldName = "PorcenPob60"
        Me.colPorcenPob60.Name = "colPorcenPob60"
        Me.colPorcenPob60.OptionsColumn.ShowCaption = False
        Me.colPorcenPob60.Visible = True
        '
        'colPob60
        '
        Me.colPob60.FieldName = "Pob60"
        Me.colPob60.Name = "colPob60"
        Me.colPob60.OptionsColumn.ShowCaption = False
        Me.colPob60.RowIndex = 1
        Me.colPob60.Visible = True
        '
        'gridMas60
        '
        Me.gridMas60.Caption = "Resto"
        Me.gridMas60.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridMercMas60, Me.gridPobMas60})
        Me.gridMas60.Name = "gridMas60"
        Me.gridMas60.VisibleIndex = 13
        Me.gridMas60.Width = 150
        '
        'gridMercMas60
        '
        Me.gridMercMas60.Caption = "Merc."
        Me.gridMercMas60.Columns.Add(Me.colPorcenMercMas60)
        Me.gridMercMas60.Columns.Add(Me.colMercMas60)
        Me.gridMercMas60.Name = "gridMercMas60"
        Me.gridMercMas60.VisibleIndex = 0
        Me.gridMercMas60.Width = 75
        '
        'colPorcenMercMas60
        '
        Me.colPorcenMercMas60.DisplayFormat.FormatString = "p"
        Me.colPorcenMercMas60.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenMercMas60.FieldName = "PorcenMercMas60"
        Me.colPorcenMercMas60.Name = "colPorcenMercMas60"
        Me.colPorcenMercMas60.OptionsColumn.ShowCaption = False
        Me.colPorcenMercMas60.Visible = True
        '
        'colMercMas60
        '
        Me.colMercMas60.FieldName = "MercMas60"
        Me.colMercMas60.Name = "colMercMas60"
        Me.colMercMas60.OptionsColumn.ShowCaption = False
        Me.colMercMas60.RowIndex = 1
        Me.colMercMas60.Visible = True
        '
        'gridPobMas60
        '
        Me.gridPobMas60.Caption = "Pob."
        Me.gridPobMas60.Columns.Add(Me.colPorcenPobMas60)
        Me.gridPobMas60.Columns.Add(Me.colPobMas60)
        Me.gridPobMas60.Name = "gridPobMas60"
        Me.gridPobMas60.VisibleIndex = 1
        Me.gridPobMas60.Width = 75
        '
        'colPorcenPobMas60
        '
        Me.colPorcenPobMas60.DisplayFormat.FormatString = "p"
        Me.colPorcenPobMas60.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colPorcenPobMas60.FieldName = "PorcenPobMas60"
        Me.colPorcenPobMas60.Name = "colPorcenPobMas60"
        Me.colPorcenPobMas60.OptionsColumn.ShowCaption = False
        Me.colPorcenPobMas60.Visible = True
        '
        'colPobMas60
        '
        Me.colPobMas60.FieldName = "PobMas60"
        Me.colPobMas60.Name = "colPobMas60"
        Me.colPobMas60.OptionsColumn.ShowCaption = False
        Me.colPobMas60.RowIndex = 1
        Me.colPobMas60.Visible = True
        '
        'frmGridCoberturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(870, 574)
        Me.Controls.Add(Me.grdDatos)
        Me.Controls.Add(Me.gridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Seven Classic"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmGridCoberturas"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cobertura de matriculaciones y población"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFormato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.advBandedGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
