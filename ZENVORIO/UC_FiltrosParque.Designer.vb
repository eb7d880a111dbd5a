<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_FiltrosParque
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_FiltrosParque))
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.btnCerrar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnInicializar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnCatAplicar = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnProvincias = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnCodPostales = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.grpProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.CheckProv = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllProv = New DevExpress.XtraEditors.SimpleButton()
        Me.grpFuel = New DevExpress.XtraEditors.GroupControl()
        Me.CheckFuel = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllFuel = New DevExpress.XtraEditors.SimpleButton()
        Me.grpCanal = New DevExpress.XtraEditors.GroupControl()
        Me.CheckCanal = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllCanal = New DevExpress.XtraEditors.SimpleButton()
        Me.grpGrisPropio = New DevExpress.XtraEditors.GroupControl()
        Me.CheckGrisPropio = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllGrisPropio = New DevExpress.XtraEditors.SimpleButton()
        Me.grpTransferido = New DevExpress.XtraEditors.GroupControl()
        Me.CheckTransferido = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllTransferido = New DevExpress.XtraEditors.SimpleButton()
        Me.grpAñoParque = New DevExpress.XtraEditors.GroupControl()
        Me.CheckAñoParque = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllAñoParque = New DevExpress.XtraEditors.SimpleButton()
        Me.grpModelos = New DevExpress.XtraEditors.GroupControl()
        Me.CheckModelos = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllModelos = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias.SuspendLayout()
        CType(Me.CheckProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFuel.SuspendLayout()
        CType(Me.CheckFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCanal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCanal.SuspendLayout()
        CType(Me.CheckCanal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGrisPropio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGrisPropio.SuspendLayout()
        CType(Me.CheckGrisPropio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTransferido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTransferido.SuspendLayout()
        CType(Me.CheckTransferido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAñoParque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAñoParque.SuspendLayout()
        CType(Me.CheckAñoParque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModelos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModelos.SuspendLayout()
        CType(Me.CheckModelos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TileNavPane1
        '
        Me.TileNavPane1.ButtonPadding = New System.Windows.Forms.Padding(12)
        Me.TileNavPane1.Buttons.Add(Me.btnCerrar)
        Me.TileNavPane1.Buttons.Add(Me.btnInicializar)
        Me.TileNavPane1.Buttons.Add(Me.btnCatAplicar)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavPane1.DefaultCategory.OwnerCollection = Nothing
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.DefaultCategory.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 0)
        Me.TileNavPane1.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.OptionsPrimaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavPane1.OptionsSecondaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Size = New System.Drawing.Size(423, 40)
        Me.TileNavPane1.TabIndex = 0
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'btnCerrar
        '
        Me.btnCerrar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnCerrar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCerrar.Caption = "Cerrar"
        Me.btnCerrar.Glyph = My.Resources.Resources.ic_close_black_18dp
        Me.btnCerrar.Name = "btnCerrar"
        '
        'btnInicializar
        '
        Me.btnInicializar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnInicializar.Caption = "Inicializar"
        Me.btnInicializar.Glyph = My.Resources.Resources.ic_clear_all_black_18dp
        Me.btnInicializar.Name = "btnInicializar"
        '
        'btnCatAplicar
        '
        Me.btnCatAplicar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnCatAplicar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCatAplicar.Caption = "Aplicar"
        Me.btnCatAplicar.Glyph = My.Resources.Resources.ic_layers_black_24dp
        Me.btnCatAplicar.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnProvincias, Me.btnCodPostales})
        Me.btnCatAplicar.Name = "btnCatAplicar"
        Me.btnCatAplicar.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnCatAplicar.OwnerCollection = Nothing
        Me.btnCatAplicar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.btnCatAplicar.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        '
        'btnProvincias
        '
        Me.btnProvincias.Caption = "Provincias"
        Me.btnProvincias.Name = "btnProvincias"
        Me.btnProvincias.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnProvincias.OwnerCollection = Me.btnCatAplicar.Items
        Me.btnProvincias.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnProvincias.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement1.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement1.Text = "Provincias"
        Me.btnProvincias.Tile.Elements.Add(TileItemElement1)
        Me.btnProvincias.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        Me.btnProvincias.Tile.Name = "TileBarItem1"
        '
        'btnCodPostales
        '
        Me.btnCodPostales.Caption = "TileNavItem2"
        Me.btnCodPostales.Name = "btnCodPostales"
        Me.btnCodPostales.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnCodPostales.OwnerCollection = Me.btnCatAplicar.Items
        Me.btnCodPostales.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCodPostales.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement2.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement2.Text = "Cod. Postales"
        Me.btnCodPostales.Tile.Elements.Add(TileItemElement2)
        Me.btnCodPostales.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        Me.btnCodPostales.Tile.Name = "TileBarItem2"
        '
        'grpProvincias
        '
        Me.grpProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpProvincias.Controls.Add(Me.CheckProv)
        Me.grpProvincias.Controls.Add(Me.btnSelectAllProv)
        Me.grpProvincias.Location = New System.Drawing.Point(3, 46)
        Me.grpProvincias.LookAndFeel.SkinName = "Whiteprint"
        Me.grpProvincias.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpProvincias.Name = "grpProvincias"
        Me.grpProvincias.Size = New System.Drawing.Size(130, 475)
        Me.grpProvincias.TabIndex = 16
        Me.grpProvincias.Text = "         Provincia"
        '
        'CheckProv
        '
        Me.CheckProv.CheckOnClick = True
        Me.CheckProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckProv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckProv.Location = New System.Drawing.Point(2, 22)
        Me.CheckProv.Name = "CheckProv"
        Me.CheckProv.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckProv.Size = New System.Drawing.Size(126, 451)
        Me.CheckProv.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckProv.TabIndex = 24
        '
        'btnSelectAllProv
        '
        Me.btnSelectAllProv.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllProv.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllProv.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllProv.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllProv.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllProv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllProv.Image = CType(resources.GetObject("btnSelectAllProv.Image"), System.Drawing.Image)
        Me.btnSelectAllProv.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllProv.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllProv.Name = "btnSelectAllProv"
        Me.btnSelectAllProv.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllProv.TabIndex = 23
        '
        'grpFuel
        '
        Me.grpFuel.Controls.Add(Me.CheckFuel)
        Me.grpFuel.Controls.Add(Me.btnSelectAllFuel)
        Me.grpFuel.Location = New System.Drawing.Point(279, 46)
        Me.grpFuel.LookAndFeel.SkinName = "Whiteprint"
        Me.grpFuel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpFuel.Name = "grpFuel"
        Me.grpFuel.Size = New System.Drawing.Size(130, 136)
        Me.grpFuel.TabIndex = 25
        Me.grpFuel.Text = "         Fuel"
        '
        'CheckFuel
        '
        Me.CheckFuel.CheckOnClick = True
        Me.CheckFuel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckFuel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckFuel.Location = New System.Drawing.Point(2, 22)
        Me.CheckFuel.Name = "CheckFuel"
        Me.CheckFuel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckFuel.Size = New System.Drawing.Size(126, 112)
        Me.CheckFuel.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckFuel.TabIndex = 24
        '
        'btnSelectAllFuel
        '
        Me.btnSelectAllFuel.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllFuel.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllFuel.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllFuel.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllFuel.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllFuel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllFuel.Image = CType(resources.GetObject("btnSelectAllFuel.Image"), System.Drawing.Image)
        Me.btnSelectAllFuel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllFuel.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllFuel.Name = "btnSelectAllFuel"
        Me.btnSelectAllFuel.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllFuel.TabIndex = 23
        '
        'grpCanal
        '
        Me.grpCanal.Controls.Add(Me.CheckCanal)
        Me.grpCanal.Controls.Add(Me.btnSelectAllCanal)
        Me.grpCanal.Location = New System.Drawing.Point(279, 188)
        Me.grpCanal.LookAndFeel.SkinName = "Whiteprint"
        Me.grpCanal.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpCanal.Name = "grpCanal"
        Me.grpCanal.Size = New System.Drawing.Size(130, 136)
        Me.grpCanal.TabIndex = 26
        Me.grpCanal.Text = "         Canal"
        '
        'CheckCanal
        '
        Me.CheckCanal.CheckOnClick = True
        Me.CheckCanal.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCanal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckCanal.Location = New System.Drawing.Point(2, 22)
        Me.CheckCanal.Name = "CheckCanal"
        Me.CheckCanal.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckCanal.Size = New System.Drawing.Size(126, 112)
        Me.CheckCanal.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckCanal.TabIndex = 24
        '
        'btnSelectAllCanal
        '
        Me.btnSelectAllCanal.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllCanal.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllCanal.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllCanal.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllCanal.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllCanal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllCanal.Image = CType(resources.GetObject("btnSelectAllCanal.Image"), System.Drawing.Image)
        Me.btnSelectAllCanal.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllCanal.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllCanal.Name = "btnSelectAllCanal"
        Me.btnSelectAllCanal.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllCanal.TabIndex = 23
        '
        'grpGrisPropio
        '
        Me.grpGrisPropio.Controls.Add(Me.CheckGrisPropio)
        Me.grpGrisPropio.Controls.Add(Me.btnSelectAllGrisPropio)
        Me.grpGrisPropio.Location = New System.Drawing.Point(279, 330)
        Me.grpGrisPropio.LookAndFeel.SkinName = "Whiteprint"
        Me.grpGrisPropio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpGrisPropio.Name = "grpGrisPropio"
        Me.grpGrisPropio.Size = New System.Drawing.Size(130, 91)
        Me.grpGrisPropio.TabIndex = 27
        Me.grpGrisPropio.Text = "         Gris/Propio"
        '
        'CheckGrisPropio
        '
        Me.CheckGrisPropio.CheckOnClick = True
        Me.CheckGrisPropio.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGrisPropio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckGrisPropio.Location = New System.Drawing.Point(2, 22)
        Me.CheckGrisPropio.Name = "CheckGrisPropio"
        Me.CheckGrisPropio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckGrisPropio.Size = New System.Drawing.Size(126, 67)
        Me.CheckGrisPropio.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckGrisPropio.TabIndex = 24
        '
        'btnSelectAllGrisPropio
        '
        Me.btnSelectAllGrisPropio.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllGrisPropio.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllGrisPropio.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllGrisPropio.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllGrisPropio.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllGrisPropio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllGrisPropio.Image = CType(resources.GetObject("btnSelectAllGrisPropio.Image"), System.Drawing.Image)
        Me.btnSelectAllGrisPropio.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllGrisPropio.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllGrisPropio.Name = "btnSelectAllGrisPropio"
        Me.btnSelectAllGrisPropio.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllGrisPropio.TabIndex = 23
        '
        'grpTransferido
        '
        Me.grpTransferido.Controls.Add(Me.CheckTransferido)
        Me.grpTransferido.Controls.Add(Me.btnSelectAllTransferido)
        Me.grpTransferido.Location = New System.Drawing.Point(279, 426)
        Me.grpTransferido.LookAndFeel.SkinName = "Whiteprint"
        Me.grpTransferido.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpTransferido.Name = "grpTransferido"
        Me.grpTransferido.Size = New System.Drawing.Size(130, 95)
        Me.grpTransferido.TabIndex = 28
        Me.grpTransferido.Text = "         Transferido"
        '
        'CheckTransferido
        '
        Me.CheckTransferido.CheckOnClick = True
        Me.CheckTransferido.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTransferido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckTransferido.Location = New System.Drawing.Point(2, 22)
        Me.CheckTransferido.Name = "CheckTransferido"
        Me.CheckTransferido.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckTransferido.Size = New System.Drawing.Size(126, 71)
        Me.CheckTransferido.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckTransferido.TabIndex = 24
        '
        'btnSelectAllTransferido
        '
        Me.btnSelectAllTransferido.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllTransferido.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllTransferido.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllTransferido.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllTransferido.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllTransferido.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllTransferido.Image = CType(resources.GetObject("btnSelectAllTransferido.Image"), System.Drawing.Image)
        Me.btnSelectAllTransferido.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllTransferido.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllTransferido.Name = "btnSelectAllTransferido"
        Me.btnSelectAllTransferido.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllTransferido.TabIndex = 23
        '
        'grpAñoParque
        '
        Me.grpAñoParque.Controls.Add(Me.CheckAñoParque)
        Me.grpAñoParque.Controls.Add(Me.btnSelectAllAñoParque)
        Me.grpAñoParque.Location = New System.Drawing.Point(141, 46)
        Me.grpAñoParque.LookAndFeel.SkinName = "Whiteprint"
        Me.grpAñoParque.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpAñoParque.Name = "grpAñoParque"
        Me.grpAñoParque.Size = New System.Drawing.Size(130, 227)
        Me.grpAñoParque.TabIndex = 26
        Me.grpAñoParque.Text = "         Año Parque"
        '
        'CheckAñoParque
        '
        Me.CheckAñoParque.CheckOnClick = True
        Me.CheckAñoParque.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAñoParque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckAñoParque.Location = New System.Drawing.Point(2, 22)
        Me.CheckAñoParque.Name = "CheckAñoParque"
        Me.CheckAñoParque.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckAñoParque.Size = New System.Drawing.Size(126, 203)
        Me.CheckAñoParque.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckAñoParque.TabIndex = 24
        '
        'btnSelectAllAñoParque
        '
        Me.btnSelectAllAñoParque.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllAñoParque.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllAñoParque.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllAñoParque.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllAñoParque.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllAñoParque.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllAñoParque.Image = CType(resources.GetObject("btnSelectAllAñoParque.Image"), System.Drawing.Image)
        Me.btnSelectAllAñoParque.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllAñoParque.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllAñoParque.Name = "btnSelectAllAñoParque"
        Me.btnSelectAllAñoParque.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllAñoParque.TabIndex = 23
        '
        'grpModelos
        '
        Me.grpModelos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpModelos.Controls.Add(Me.CheckModelos)
        Me.grpModelos.Controls.Add(Me.btnSelectAllModelos)
        Me.grpModelos.Location = New System.Drawing.Point(141, 279)
        Me.grpModelos.LookAndFeel.SkinName = "Whiteprint"
        Me.grpModelos.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpModelos.Name = "grpModelos"
        Me.grpModelos.Size = New System.Drawing.Size(130, 242)
        Me.grpModelos.TabIndex = 27
        Me.grpModelos.Text = "         Modelo"
        '
        'CheckModelos
        '
        Me.CheckModelos.CheckOnClick = True
        Me.CheckModelos.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckModelos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckModelos.Location = New System.Drawing.Point(2, 22)
        Me.CheckModelos.Name = "CheckModelos"
        Me.CheckModelos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckModelos.Size = New System.Drawing.Size(126, 218)
        Me.CheckModelos.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckModelos.TabIndex = 24
        '
        'btnSelectAllModelos
        '
        Me.btnSelectAllModelos.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllModelos.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllModelos.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllModelos.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllModelos.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllModelos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllModelos.Image = CType(resources.GetObject("btnSelectAllModelos.Image"), System.Drawing.Image)
        Me.btnSelectAllModelos.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelectAllModelos.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllModelos.Name = "btnSelectAllModelos"
        Me.btnSelectAllModelos.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllModelos.TabIndex = 23
        '
        'UC_FiltrosParque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpModelos)
        Me.Controls.Add(Me.grpAñoParque)
        Me.Controls.Add(Me.grpTransferido)
        Me.Controls.Add(Me.grpGrisPropio)
        Me.Controls.Add(Me.grpCanal)
        Me.Controls.Add(Me.grpFuel)
        Me.Controls.Add(Me.grpProvincias)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Name = "UC_FiltrosParque"
        Me.Size = New System.Drawing.Size(423, 528)
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias.ResumeLayout(False)
        CType(Me.CheckProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFuel.ResumeLayout(False)
        CType(Me.CheckFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCanal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCanal.ResumeLayout(False)
        CType(Me.CheckCanal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGrisPropio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGrisPropio.ResumeLayout(False)
        CType(Me.CheckGrisPropio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTransferido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTransferido.ResumeLayout(False)
        CType(Me.CheckTransferido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAñoParque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAñoParque.ResumeLayout(False)
        CType(Me.CheckAñoParque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModelos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModelos.ResumeLayout(False)
        CType(Me.CheckModelos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents btnInicializar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents grpProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckProv As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllProv As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpFuel As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckFuel As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllFuel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpCanal As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckCanal As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllCanal As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpGrisPropio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckGrisPropio As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllGrisPropio As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpTransferido As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckTransferido As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllTransferido As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpAñoParque As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckAñoParque As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllAñoParque As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpModelos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckModelos As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllModelos As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCerrar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnCatAplicar As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnProvincias As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnCodPostales As DevExpress.XtraBars.Navigation.TileNavItem

End Class
