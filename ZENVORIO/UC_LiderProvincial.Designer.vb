<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_LiderProvincial
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_LiderProvincial))
        Me.TileNavMarcas = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.btnDatabase = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnCargar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnGuardar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnCatTablaDatos = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnPivotProvincial = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnPivotConcesion = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnPivotPuntoVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnCatAplicar = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnProvincias = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnConcesiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnPuntosVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.grpMarcaPrincipal = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.radioMarcaPrincipal = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ly = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpSelecciónMarcas = New DevExpress.XtraEditors.GroupControl()
        Me.chkLstMarcas = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllMarcas = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TileNavMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMarcaPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarcaPrincipal.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.radioMarcaPrincipal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSelecciónMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelecciónMarcas.SuspendLayout()
        CType(Me.chkLstMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TileNavMarcas
        '
        Me.TileNavMarcas.Buttons.Add(Me.btnDatabase)
        Me.TileNavMarcas.Buttons.Add(Me.btnCatTablaDatos)
        Me.TileNavMarcas.Buttons.Add(Me.btnCatAplicar)
        Me.TileNavMarcas.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavMarcas.DefaultCategory.OwnerCollection = Nothing
        Me.TileNavMarcas.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavMarcas.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavMarcas.Location = New System.Drawing.Point(0, 0)
        Me.TileNavMarcas.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavMarcas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavMarcas.Name = "TileNavMarcas"
        Me.TileNavMarcas.Size = New System.Drawing.Size(297, 40)
        Me.TileNavMarcas.TabIndex = 0
        Me.TileNavMarcas.Text = "TileNavPane1"
        '
        'btnDatabase
        '
        Me.btnDatabase.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnDatabase.Caption = ""
        Me.btnDatabase.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnDatabase.ImageOptions.Image = My.Resources.Resources.ic_playlist_add_check_black_24dp
        Me.btnDatabase.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnCargar, Me.btnGuardar})
        Me.btnDatabase.Name = "btnDatabase"
        Me.btnDatabase.OwnerCollection = Nothing
        Me.btnDatabase.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'btnCargar
        '
        Me.btnCargar.Caption = "Cargar"
        Me.btnCargar.Name = "btnCargar"
        Me.btnCargar.OwnerCollection = Me.btnDatabase.Items
        Me.btnCargar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCargar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.ImageOptions.Image = My.Resources.Resources.ic_playlist_add_check_black_18dp
        TileItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement1.Text = "Cargar"
        Me.btnCargar.Tile.Elements.Add(TileItemElement1)
        Me.btnCargar.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnCargar.Tile.Name = "TileBarItem1"
        '
        'btnGuardar
        '
        Me.btnGuardar.Caption = "Guardar"
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.OwnerCollection = Me.btnDatabase.Items
        Me.btnGuardar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnGuardar.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnGuardar.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnGuardar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.ImageOptions.Image = My.Resources.Resources.ic_save_black_18dp
        TileItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement2.Text = "Guardar"
        Me.btnGuardar.Tile.Elements.Add(TileItemElement2)
        Me.btnGuardar.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnGuardar.Tile.Name = "TileBarItem2"
        '
        'btnCatTablaDatos
        '
        Me.btnCatTablaDatos.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnCatTablaDatos.Caption = "Tabla de datos"
        Me.btnCatTablaDatos.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCatTablaDatos.ImageOptions.Image = My.Resources.Resources.ic_grid_on_black_24dp
        Me.btnCatTablaDatos.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnPivotProvincial, Me.btnPivotConcesion, Me.btnPivotPuntoVenta})
        Me.btnCatTablaDatos.Name = "btnCatTablaDatos"
        Me.btnCatTablaDatos.OwnerCollection = Nothing
        Me.btnCatTablaDatos.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'btnPivotProvincial
        '
        Me.btnPivotProvincial.Caption = "TileNavItem1"
        Me.btnPivotProvincial.Name = "btnPivotProvincial"
        Me.btnPivotProvincial.OwnerCollection = Me.btnCatTablaDatos.Items
        Me.btnPivotProvincial.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPivotProvincial.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnPivotProvincial.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnPivotProvincial.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement3.ImageOptions.Image = My.Resources.Resources.ic_grid_on_black_24dp
        TileItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement3.Text = "Provincia"
        Me.btnPivotProvincial.Tile.Elements.Add(TileItemElement3)
        Me.btnPivotProvincial.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnPivotProvincial.Tile.Name = "TileBarItem1"
        '
        'btnPivotConcesion
        '
        Me.btnPivotConcesion.Caption = "TileNavItem2"
        Me.btnPivotConcesion.Name = "btnPivotConcesion"
        Me.btnPivotConcesion.OwnerCollection = Me.btnCatTablaDatos.Items
        Me.btnPivotConcesion.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPivotConcesion.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnPivotConcesion.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.None
        Me.btnPivotConcesion.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement4.ImageOptions.Image = My.Resources.Resources.ic_grid_on_black_24dp
        TileItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement4.Text = "Concesión"
        Me.btnPivotConcesion.Tile.Elements.Add(TileItemElement4)
        Me.btnPivotConcesion.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnPivotConcesion.Tile.Name = "TileBarItem2"
        '
        'btnPivotPuntoVenta
        '
        Me.btnPivotPuntoVenta.Caption = "TileNavItem3"
        Me.btnPivotPuntoVenta.Name = "btnPivotPuntoVenta"
        Me.btnPivotPuntoVenta.OwnerCollection = Me.btnCatTablaDatos.Items
        Me.btnPivotPuntoVenta.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPivotPuntoVenta.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnPivotPuntoVenta.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnPivotPuntoVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.ImageOptions.Image = My.Resources.Resources.ic_grid_on_black_24dp
        TileItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement5.Text = "Puntos venta"
        Me.btnPivotPuntoVenta.Tile.Elements.Add(TileItemElement5)
        Me.btnPivotPuntoVenta.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnPivotPuntoVenta.Tile.Name = "TileBarItem3"
        '
        'btnCatAplicar
        '
        Me.btnCatAplicar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnCatAplicar.Caption = "Aplicar"
        Me.btnCatAplicar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCatAplicar.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        Me.btnCatAplicar.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnProvincias, Me.btnConcesiones, Me.btnPuntosVenta})
        Me.btnCatAplicar.Name = "btnCatAplicar"
        Me.btnCatAplicar.OwnerCollection = Nothing
        Me.btnCatAplicar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'btnProvincias
        '
        Me.btnProvincias.Caption = "TileNavItem1"
        Me.btnProvincias.Name = "btnProvincias"
        Me.btnProvincias.OwnerCollection = Me.btnCatAplicar.Items
        Me.btnProvincias.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnProvincias.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnProvincias.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnProvincias.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement6.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement6.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement6.Text = "Provincia"
        Me.btnProvincias.Tile.Elements.Add(TileItemElement6)
        Me.btnProvincias.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnProvincias.Tile.Name = "TileBarItem1"
        '
        'btnConcesiones
        '
        Me.btnConcesiones.Caption = "TileNavItem2"
        Me.btnConcesiones.Name = "btnConcesiones"
        Me.btnConcesiones.OwnerCollection = Me.btnCatAplicar.Items
        Me.btnConcesiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnConcesiones.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnConcesiones.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.None
        Me.btnConcesiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement7.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement7.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement7.Text = "Concesión"
        Me.btnConcesiones.Tile.Elements.Add(TileItemElement7)
        Me.btnConcesiones.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnConcesiones.Tile.Name = "TileBarItem2"
        '
        'btnPuntosVenta
        '
        Me.btnPuntosVenta.Caption = "TileNavItem3"
        Me.btnPuntosVenta.Name = "btnPuntosVenta"
        Me.btnPuntosVenta.OwnerCollection = Me.btnCatAplicar.Items
        Me.btnPuntosVenta.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPuntosVenta.Tile.AppearanceItem.Normal.Options.UseTextOptions = True
        Me.btnPuntosVenta.Tile.AppearanceItem.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.btnPuntosVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement8.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement8.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement8.Text = "Puntos venta"
        Me.btnPuntosVenta.Tile.Elements.Add(TileItemElement8)
        Me.btnPuntosVenta.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.btnPuntosVenta.Tile.Name = "TileBarItem3"
        '
        'grpMarcaPrincipal
        '
        Me.grpMarcaPrincipal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpMarcaPrincipal.Controls.Add(Me.LayoutControl1)
        Me.grpMarcaPrincipal.Location = New System.Drawing.Point(154, 46)
        Me.grpMarcaPrincipal.LookAndFeel.SkinName = "Whiteprint"
        Me.grpMarcaPrincipal.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpMarcaPrincipal.Name = "grpMarcaPrincipal"
        Me.grpMarcaPrincipal.Size = New System.Drawing.Size(139, 631)
        Me.grpMarcaPrincipal.TabIndex = 30
        Me.grpMarcaPrincipal.Text = "    Marca principal"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.radioMarcaPrincipal)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(2, 22)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(135, 607)
        Me.LayoutControl1.TabIndex = 3
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'radioMarcaPrincipal
        '
        Me.radioMarcaPrincipal.AutoSizeInLayoutControl = True
        Me.radioMarcaPrincipal.Location = New System.Drawing.Point(12, 12)
        Me.radioMarcaPrincipal.Name = "radioMarcaPrincipal"
        Me.radioMarcaPrincipal.Properties.Columns = 1
        Me.radioMarcaPrincipal.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Volkswagen"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Seat"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "KIA"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Valvivia"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Volkswagen"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Seat"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "KIA"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Valvivia")})
        Me.radioMarcaPrincipal.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Flow
        Me.radioMarcaPrincipal.Size = New System.Drawing.Size(111, 130)
        Me.radioMarcaPrincipal.StyleController = Me.LayoutControl1
        Me.radioMarcaPrincipal.TabIndex = 1
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ly})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(135, 607)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'ly
        '
        Me.ly.Control = Me.radioMarcaPrincipal
        Me.ly.CustomizationFormText = "ly"
        Me.ly.Location = New System.Drawing.Point(0, 0)
        Me.ly.Name = "ly"
        Me.ly.Size = New System.Drawing.Size(115, 587)
        Me.ly.TextLocation = DevExpress.Utils.Locations.Top
        Me.ly.TextSize = New System.Drawing.Size(0, 0)
        Me.ly.TextVisible = False
        '
        'grpSelecciónMarcas
        '
        Me.grpSelecciónMarcas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpSelecciónMarcas.Controls.Add(Me.chkLstMarcas)
        Me.grpSelecciónMarcas.Controls.Add(Me.btnSelectAllMarcas)
        Me.grpSelecciónMarcas.Location = New System.Drawing.Point(3, 46)
        Me.grpSelecciónMarcas.LookAndFeel.SkinName = "Whiteprint"
        Me.grpSelecciónMarcas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpSelecciónMarcas.Name = "grpSelecciónMarcas"
        Me.grpSelecciónMarcas.Size = New System.Drawing.Size(147, 631)
        Me.grpSelecciónMarcas.TabIndex = 29
        Me.grpSelecciónMarcas.Text = "    Selección Marcas"
        '
        'chkLstMarcas
        '
        Me.chkLstMarcas.CheckOnClick = True
        Me.chkLstMarcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLstMarcas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkLstMarcas.Location = New System.Drawing.Point(2, 22)
        Me.chkLstMarcas.Name = "chkLstMarcas"
        Me.chkLstMarcas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.chkLstMarcas.Size = New System.Drawing.Size(143, 607)
        Me.chkLstMarcas.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.chkLstMarcas.TabIndex = 24
        '
        'btnSelectAllMarcas
        '
        Me.btnSelectAllMarcas.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllMarcas.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllMarcas.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllMarcas.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllMarcas.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllMarcas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllMarcas.ImageOptions.Image = CType(resources.GetObject("btnSelectAllMarcas.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSelectAllMarcas.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllMarcas.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllMarcas.Name = "btnSelectAllMarcas"
        Me.btnSelectAllMarcas.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllMarcas.TabIndex = 23
        '
        'UC_LiderProvincial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpMarcaPrincipal)
        Me.Controls.Add(Me.grpSelecciónMarcas)
        Me.Controls.Add(Me.TileNavMarcas)
        Me.Name = "UC_LiderProvincial"
        Me.Size = New System.Drawing.Size(297, 680)
        CType(Me.TileNavMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMarcaPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarcaPrincipal.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.radioMarcaPrincipal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSelecciónMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelecciónMarcas.ResumeLayout(False)
        CType(Me.chkLstMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TileNavMarcas As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents grpMarcaPrincipal As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpSelecciónMarcas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkLstMarcas As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllMarcas As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents radioMarcaPrincipal As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ly As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnDatabase As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnCargar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnGuardar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnCatAplicar As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnProvincias As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnPuntosVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnCatTablaDatos As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnPivotProvincial As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnPivotConcesion As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnPivotPuntoVenta As DevExpress.XtraBars.Navigation.TileNavItem
End Class
