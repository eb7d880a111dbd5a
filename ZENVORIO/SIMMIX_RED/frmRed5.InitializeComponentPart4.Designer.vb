Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRed5))
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement10 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement16 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement17 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement18 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement19 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement20 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement21 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement22 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement23 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement24 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement25 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim TileItemElement26 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement27 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement28 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement29 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement30 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement31 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement32 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement33 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement34 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement35 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.lblNombreEmpresa.Text = "Empresa:"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Appearance.Options.UseFont = True
        Me.lblEmpresa.Location = New System.Drawing.Point(6, 81)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(140, 14)
        Me.lblEmpresa.TabIndex = 102
        Me.lblEmpresa.Text = "Mantenimiento de red:"
        '
        'chkUnirFilas
        '
        Me.chkUnirFilas.AutoSize = True
        Me.chkUnirFilas.Location = New System.Drawing.Point(750, 104)
        Me.chkUnirFilas.Name = "chkUnirFilas"
        Me.chkUnirFilas.Size = New System.Drawing.Size(67, 17)
        Me.chkUnirFilas.TabIndex = 109
        Me.chkUnirFilas.Text = "Unir filas"
        Me.chkUnirFilas.UseVisualStyleBackColor = True
        '
        'chkMostrarID
        '
        Me.chkMostrarID.AutoSize = True
        Me.chkMostrarID.Location = New System.Drawing.Point(822, 104)
        Me.chkMostrarID.Name = "chkMostrarID"
        Me.chkMostrarID.Size = New System.Drawing.Size(82, 17)
        Me.chkMostrarID.TabIndex = 108
        Me.chkMostrarID.Text = "Mostrar IDs"
        Me.chkMostrarID.UseVisualStyleBackColor = True
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "script-attribute-z.png")
        Me.ImageList2.Images.SetKeyName(1, "script-attribute-c.png")
        Me.ImageList2.Images.SetKeyName(2, "script-attribute-p.png")
        '
        'Imagenes32
        '
        Me.Imagenes32.ImageStream = CType(resources.GetObject("Imagenes32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imagenes32.TransparentColor = System.Drawing.Color.Transparent
        Me.Imagenes32.Images.SetKeyName(0, "InfoBox-32x32.png")
        '
        'TileNavPane1
        '
        Me.TileNavPane1.AllowGlyphSkinning = True
        Me.TileNavPane1.Buttons.Add(Me.navAsignar)
        Me.TileNavPane1.Buttons.Add(Me.navMantener)
        Me.TileNavPane1.Buttons.Add(Me.navBorrar)
        Me.TileNavPane1.Buttons.Add(Me.tilenavTerritorio)
        Me.TileNavPane1.Buttons.Add(Me.NavButton2)
        Me.TileNavPane1.Buttons.Add(Me.navBorrarTerr)
        Me.TileNavPane1.Buttons.Add(Me.navMostrar)
        Me.TileNavPane1.Buttons.Add(Me.navImprimir)
        Me.TileNavPane1.Buttons.Add(Me.navPublicar)
        '
        '
        '
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        '
        '
        '
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 34)
        Me.TileNavPane1.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(913, 40)
        Me.TileNavPane1.TabIndex = 114
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'navAsignar
        '
        Me.navAsignar.Caption = "Asignar"
        Me.navAsignar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.navAsignar.ImageOptions.Image = My.Resources.ic_playlist_add_check_black_36dp
        Me.navAsignar.Name = "navAsignar"
        '
        'navMantener
        '
        Me.navMantener.Caption = "Editar"
        Me.navMantener.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.navMantener.ImageOptions.Image = My.Resources.ic_mode_edit_black_24dp
        Me.navMantener.Name = "navMantener"
        '
        'navBorrar
        '
        Me.navBorrar.Caption = "Borrar"
        Me.navBorrar.ImageOptions.Image = My.Resources.ic_delete_sweep_black_24dp
        Me.navBorrar.Name = "navBorrar"
        '
        'tilenavTerritorio
        '
        Me.tilenavTerritorio.Caption = "Opciones"
        Me.tilenavTerritorio.ImageOptions.Image = My.Resources.ic_view_quilt_black_24dp
        Me.tilenavTerritorio.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.tilenavAmanager, Me.tilenavZonas, Me.tilenavConcesiones, Me.tilenavPuntosVenta, Me.tilenavPuntosVentaASIG, Me.tilenavRegiones})
        Me.tilenavTerritorio.Name = "tilenavTerritorio"
        '
        '
        '
        Me.tilenavTerritorio.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'tilenavAmanager
        '
        Me.tilenavAmanager.Caption = "Área Manager"
        Me.tilenavAmanager.Name = "tilenavAmanager"
        Me.tilenavAmanager.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.amanagerInsertar, Me.amanagerEditar, Me.amanagerBorrar})
        '
        '
        '
        Me.tilenavAmanager.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.Firebrick
        Me.tilenavAmanager.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tilenavAmanager.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.Text = "Área Manager"
        Me.tilenavAmanager.Tile.Elements.Add(TileItemElement1)
        '
        'amanagerInsertar
        '
        Me.amanagerInsertar.Caption = "Insertar"
        Me.amanagerInsertar.Name = "amanagerInsertar"
        '
        '
        '
        Me.amanagerInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Text = "Insertar"
        Me.amanagerInsertar.Tile.Elements.Add(TileItemElement2)
        Me.amanagerInsertar.Tile.Name = "TileBarItem1"
        '
        'amanagerEditar
        '
        Me.amanagerEditar.Caption = "Editar"
        Me.amanagerEditar.Name = "amanagerEditar"
        '
        '
        '
        Me.amanagerEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement3.Text = "Editar"
        Me.amanagerEditar.Tile.Elements.Add(TileItemElement3)
        Me.amanagerEditar.Tile.Name = "TileBarItem2"
        '
        'amanagerBorrar
        '
        Me.amanagerBorrar.Caption = "Borrar"
        Me.amanagerBorrar.Name = "amanagerBorrar"
        '
        '
        '
        Me.amanagerBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement4.Text = "Borrar"
        Me.amanagerBorrar.Tile.Elements.Add(TileItemElement4)
        Me.amanagerBorrar.Tile.Name = "TileBarItem3"
        '
        'tilenavZonas
        '
        Me.tilenavZonas.Caption = "Zonas"
        Me.tilenavZonas.Name = "tilenavZonas"
        Me.tilenavZonas.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.zonasInsertar2, Me.zonasEditar2, Me.zonasBorrar2})
        '
        '
        '
        Me.tilenavZonas.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.ForestGreen
        Me.tilenavZonas.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tilenavZonas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.Text = "Zonas"
        Me.tilenavZonas.Tile.Elements.Add(TileItemElement5)
        Me.tilenavZonas.Tile.Name = "TileBarItem2"
        '
        'zonasInsertar2
        '
        Me.zonasInsertar2.Caption = "Insertar"
        Me.zonasInsertar2.Name = "zonasInsertar2"
        '
        '
        '
        Me.zonasInsertar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement6.Text = "Insertar"
        Me.zonasInsertar2.Tile.Elements.Add(TileItemElement6)
        Me.zonasInsertar2.Tile.Name = "TileBarItem1"
        '
        'zonasEditar2
        '
        Me.zonasEditar2.Caption = "Editar"
        Me.zonasEditar2.Name = "zonasEditar2"
        '
        '
        '
        Me.zonasEditar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement7.Text = "Editar"
        Me.zonasEditar2.Tile.Elements.Add(TileItemElement7)
        Me.zonasEditar2.Tile.Name = "TileBarItem2"
        '
        'zonasBorrar2
        '
        Me.zonasBorrar2.Caption = "Borrar"
        Me.zonasBorrar2.Name = "zonasBorrar2"
        '
        '
        '
        Me.zonasBorrar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement8.Text = "Borrar"
        Me.zonasBorrar2.Tile.Elements.Add(TileItemElement8)
        Me.zonasBorrar2.Tile.Name = "TileBarItem3"
        '
        'tilenavConcesiones
        '
        Me.tilenavConcesiones.Caption = "Concesiones"
        Me.tilenavConcesiones.Name = "tilenavConcesiones"
        Me.tilenavConcesiones.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.concInsertar2, Me.concEditar2, Me.concBorrar2})
        '
        '
        '
        Me.tilenavConcesiones.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.LightSeaGreen
        Me.tilenavConcesiones.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tilenavConcesiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement9.Text = "Concesiones"
        Me.tilenavConcesiones.Tile.Elements.Add(TileItemElement9)
        Me.tilenavConcesiones.Tile.Name = "TileBarItem4"
        '
        'concInsertar2
        '
        Me.concInsertar2.Caption = "Insertar"
        Me.concInsertar2.Name = "concInsertar2"
        '
        '
        '
        Me.concInsertar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement10.Text = "Insertar"
        Me.concInsertar2.Tile.Elements.Add(TileItemElement10)
        Me.concInsertar2.Tile.Name = "TileBarItem4"
        '
        'concEditar2
        '
        Me.concEditar2.Caption = "Editar"
        Me.concEditar2.Name = "concEditar2"
        '
        '
        '
        Me.concEditar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement11.Text = "Editar"
        Me.concEditar2.Tile.Elements.Add(TileItemElement11)
        Me.concEditar2.Tile.Name = "TileBarItem5"
        '
        'concBorrar2
        '
        Me.concBorrar2.Caption = "Borrar"
        Me.concBorrar2.Name = "concBorrar2"
        '
        '
        '
        Me.concBorrar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement12.Text = "Borrar"
        Me.concBorrar2.Tile.Elements.Add(TileItemElement12)
        Me.concBorrar2.Tile.Name = "TileBarItem6"
        '
        'tilenavPuntosVenta
        '
        Me.tilenavPuntosVenta.Caption = "Puntos de Venta"
        Me.tilenavPuntosVenta.Name = "tilenavPuntosVenta"
        Me.tilenavPuntosVenta.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.pvInsertar2, Me.pvEditar2, Me.pvBorrar2, Me.pvSplitTerr2, Me.pvMostrarsplit2})
        '
        '
        '
        Me.tilenavPuntosVenta.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.SteelBlue
        Me.tilenavPuntosVenta.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tilenavPuntosVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement13.Text = "Puntos de Venta"
        Me.tilenavPuntosVenta.Tile.Elements.Add(TileItemElement13)
        Me.tilenavPuntosVenta.Tile.Name = "TileBarItem1"
        '
        'pvInsertar2
        '
        Me.pvInsertar2.Caption = "Insertar"
        Me.pvInsertar2.Name = "pvInsertar2"
        '
        '
        '
        Me.pvInsertar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement14.Text = "Insertar"
        Me.pvInsertar2.Tile.Elements.Add(TileItemElement14)
        Me.pvInsertar2.Tile.Name = "TileBarItem2"
        '
        'pvEditar2
        '
        Me.pvEditar2.Caption = "Editar"
        Me.pvEditar2.Name = "pvEditar2"
        '
        '
        '
        Me.pvEditar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement15.Text = "Editar"
        Me.pvEditar2.Tile.Elements.Add(TileItemElement15)
        Me.pvEditar2.Tile.Name = "TileBarItem3"
        '
        'pvBorrar2
        '
        Me.pvBorrar2.Caption = "Borrar"
        Me.pvBorrar2.Name = "pvBorrar2"
        '
        '
        '
        Me.pvBorrar2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement16.Text = "Borrar"
        Me.pvBorrar2.Tile.Elements.Add(TileItemElement16)
        Me.pvBorrar2.Tile.Name = "TileBarItem4"
        '
        'pvSplitTerr2
        '
        Me.pvSplitTerr2.Caption = "Split de Territorio"
        Me.pvSplitTerr2.Name = "pvSplitTerr2"
        '
        '
        '
        Me.pvSplitTerr2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement17.Text = "Split de Territorio"
        Me.pvSplitTerr2.Tile.Elements.Add(TileItemElement17)
        Me.pvSplitTerr2.Tile.Name = "TileBarItem5"
        '
        'pvMostrarsplit2
        '
        Me.pvMostrarsplit2.Caption = "Mostrar Split"
        Me.pvMostrarsplit2.Name = "pvMostrarsplit2"
        '
        '
        '
        Me.pvMostrarsplit2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement18.Text = "Mostrar Split"
        Me.pvMostrarsplit2.Tile.Elements.Add(TileItemElement18)
        Me.pvMostrarsplit2.Tile.Name = "TileBarItem6"
        '
        'tilenavPuntosVentaASIG
        '
        Me.tilenavPuntosVentaASIG.Caption = "Puntos de Venta"
        Me.tilenavPuntosVentaASIG.Name = "tilenavPuntosVentaASIG"
        Me.tilenavPuntosVentaASIG.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.pvSplitTerrASIG, Me.pvMostrarSplitASIG})
        '
        '
        '
        Me.tilenavPuntosVentaASIG.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement19.Text = "Puntos de Venta"
        Me.tilenavPuntosVentaASIG.Tile.Elements.Add(TileItemElement19)
        Me.tilenavPuntosVentaASIG.Tile.Name = "TileBarItem1"
        Me.tilenavPuntosVentaASIG.Tile.Visible = False
        '
        'pvSplitTerrASIG
        '
        Me.pvSplitTerrASIG.Caption = "Split de Territorio"
        Me.pvSplitTerrASIG.Name = "pvSplitTerrASIG"
        '
        '
        '
        Me.pvSplitTerrASIG.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement20.Text = "Split de Territorio"
        Me.pvSplitTerrASIG.Tile.Elements.Add(TileItemElement20)
        Me.pvSplitTerrASIG.Tile.Name = "TileBarItem2"
        '
        'pvMostrarSplitASIG
        '
        Me.pvMostrarSplitASIG.Caption = "Mostrar Split"
        Me.pvMostrarSplitASIG.Name = "pvMostrarSplitASIG"
        '
        '
        '
        Me.pvMostrarSplitASIG.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement21.Text = "Mostrar Split"
        Me.pvMostrarSplitASIG.Tile.Elements.Add(TileItemElement21)
        Me.pvMostrarSplitASIG.Tile.Name = "TileBarItem3"
        '
        'tilenavRegiones
        '
        Me.tilenavRegiones.Caption = "Regiones"
        Me.tilenavRegiones.Name = "tilenavRegiones"
        Me.tilenavRegiones.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.regInsertar, Me.regEditar, Me.regBorrar})
        '
        '
        '
        Me.tilenavRegiones.Tile.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateBlue
        Me.tilenavRegiones.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tilenavRegiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement22.Text = "Regiones"
        Me.tilenavRegiones.Tile.Elements.Add(TileItemElement22)
        Me.tilenavRegiones.Tile.Name = "TileBarItem1"
        '
        'regInsertar
        '
        Me.regInsertar.Caption = "Insertar"
        Me.regInsertar.Name = "regInsertar"
        '
        '
        '
        Me.regInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement23.Text = "Insertar"
        Me.regInsertar.Tile.Elements.Add(TileItemElement23)
        Me.regInsertar.Tile.Name = "TileBarItem2"
        '
        'regEditar
        '
        Me.regEditar.Caption = "Editar"
        Me.regEditar.Name = "regEditar"
        '
        '
        '
        Me.regEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement24.Text = "Editar"
        Me.regEditar.Tile.Elements.Add(TileItemElement24)
        Me.regEditar.Tile.Name = "TileBarItem3"
        '
        'regBorrar
        '
        Me.regBorrar.Caption = "Borrar"
        Me.regBorrar.Name = "regBorrar"
        '
        '
        '
        Me.regBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement25.Text = "Borrar"
        Me.regBorrar.Tile.Elements.Add(TileItemElement25)
        Me.regBorrar.Tile.Name = "TileBarItem4"
        '
        'NavButton2
        '
        Me.NavButton2.Caption = "        "
        Me.NavButton2.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavButton2.Name = "NavButton2"
        '
        'navBorrarTerr
        '
        Me.navBorrarTerr.Caption = Nothing
        Me.navBorrarTerr.ImageOptions.Image = My.Resources.ic_delete_forever_black_24dp
        Me.navBorrarTerr.Name = "navBorrarTerr"
        ToolTipTitleItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipTitleItem1.Appearance.Options.UseImage = True
        ToolTipTitleItem1.Text = "Borrar territorio asignado."
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Incluirá el territorio seleccionado en" & vbCrLf & """Territorio sin asignar"""
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.navBorrarTerr.SuperTip = SuperToolTip1
        '
        'navMostrar
        '
        Me.navMostrar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.navMostrar.Caption = Nothing
        Me.navMostrar.ImageOptions.Image = My.Resources.ic_pin_drop_black_24dp
        Me.navMostrar.Name = "navMostrar"
        '
        'navImprimir
        '
        Me.navImprimir.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.navImprimir.Caption = Nothing
        Me.navImprimir.ImageOptions.Image = My.Resources.ic_print_black_24dp
        Me.navImprimir.Name = "navImprimir"
        '
        'navPublicar
        '
        Me.navPublicar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.navPublicar.Caption = "Publicar"
        Me.navPublicar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.navPublicar.ImageOptions.Image = My.Resources.ic_publish_black_24dp
        Me.navPublicar.Name = "navPublicar"
        ToolTipTitleItem2.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipTitleItem2.Appearance.Options.UseImage = True
        ToolTipTitleItem2.Text = "Publicar Red"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "La red se publica, creándose una nueva o eligiendo una para sobreescribirla. " & vbCrLf & "Al publicar, esta red ya estará disponible para los usuarios con acceso a la misma y no solo en el usuario actual."
        ToolTipTitleItem3.LeftIndent = 6
        ToolTipTitleItem3.Text = "                                                                      SIMMIX"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        Me.navPublicar.SuperTip = SuperToolTip2
        '
        'zonasInsertar
        '
        Me.zonasInsertar.Caption = "Insertar"
        Me.zonasInsertar.Name = "zonasInsertar"
        '
        '
        '
        Me.zonasInsertar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.zonasInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement26.Text = "Insertar"
        Me.zonasInsertar.Tile.Elements.Add(TileItemElement26)
        Me.zonasInsertar.Tile.Name = "TileBarItem6"
        '
        'zonasEditar
        '
        Me.zonasEditar.Caption = "Editar"
        Me.zonasEditar.Name = "zonasEditar"
        '
        '
        '
        Me.zonasEditar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.zonasEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement27.Text = "Editar"
        Me.zonasEditar.Tile.Elements.Add(TileItemElement27)
        Me.zonasEditar.Tile.Name = "TileBarItem7"
        '
        'zonasBorrar
        '
        Me.zonasBorrar.Caption = "Borrar"
        Me.zonasBorrar.Name = "zonasBorrar"
        '
        '
        '
        Me.zonasBorrar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.zonasBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement28.Text = "Borrar"
        Me.zonasBorrar.Tile.Elements.Add(TileItemElement28)
        Me.zonasBorrar.Tile.Name = "TileBarItem8"
        '
        'concInsertar
        '
        Me.concInsertar.Caption = "Insertar"
        Me.concInsertar.Name = "concInsertar"
        '
        '
        '
        Me.concInsertar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.concInsertar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement29.Text = "Insertar"
        Me.concInsertar.Tile.Elements.Add(TileItemElement29)
        Me.concInsertar.Tile.Name = "TileBarItem9"
        '
        'concEditar
        '
        Me.concEditar.Caption = "Editar"
        Me.concEditar.Name = "concEditar"
        '
        '
        '
        Me.concEditar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.concEditar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement30.Text = "Editar"
        Me.concEditar.Tile.Elements.Add(TileItemElement30)
        Me.concEditar.Tile.Name = "TileBarItem10"
        '
        'concBorrar
        '
        Me.concBorrar.Caption = "Borrar"
        Me.concBorrar.Name = "concBorrar"
        '
        '
        '
        Me.concBorrar.Tile.AppearanceItem.Normal.Options.UseBackColor = True
        Me.concBorrar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement31.Text = "Borrar"
        Me.concBorrar.Tile.Elements.Add(TileItemElement31)
        Me.concBorrar.Tile.Name = "TileBarItem11"
        '
        'TileNavSubItem1
        '
        Me.TileNavSubItem1.Caption = "TileNavSubItem1"
        Me.TileNavSubItem1.Name = "TileNavSubItem1"
        '
        '
        '
        Me.TileNavSubItem1.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement32.Text = "TileNavSubItem1"
        Me.TileNavSubItem1.Tile.Elements.Add(TileItemElement32)
        Me.TileNavSubItem1.Tile.Name = "TileBarItem3"
        '
        'TileNavSubItem2
        '
        Me.TileNavSubItem2.Caption = "TileNavSubItem2"
        Me.TileNavSubItem2.Name = "TileNavSubItem2"
        '
        '
        '
        Me.TileNavSubItem2.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement33.Text = "TileNavSubItem2"
        Me.TileNavSubItem2.Tile.Elements.Add(TileItemElement33)
        Me.TileNavSubItem2.Tile.Name = "TileBarItem4"
        '
        'TileNavSubItem3
        '
        Me.TileNavSubItem3.Caption = "TileNavSubItem3"
        Me.TileNavSubItem3.Name = "TileNavSubItem3"
        '
        '
        '
        Me.TileNavSubItem3.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement34.Text = "TileNavSubItem3"
        Me.TileNavSubItem3.Tile.Elements.Add(TileItemElement34)
        Me.TileNavSubItem3.Tile.Name = "TileBarItem5"
        '
        'TileNavSubItem8
        '
        Me.TileNavSubItem8.Caption = "Mostrar Split"
        Me.TileNavSubItem8.Name = "TileNavSubItem8"
        '
        '
        '
        Me.TileNavSubItem8.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement35.Text = "Mostrar Split"
        Me.TileNavSubItem8.Tile.Elements.Add(TileItemElement35)
        '
        'frmRed5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(913, 836)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Controls.Add(Me.chkUnirFilas)
        Me.Controls.Add(Me.chkMostrarID)
        Me.Controls.Add(Me.lblDatoLastMod)
        Me.Controls.Add(Me.lblLastMod)
        Me.Controls.Add(Me.lblDatoFechaDesc)
        Me.Controls.Add(Me.lblFechaDescarga)
        Me.Controls.Add(Me.lblNombreEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Dev_DockTab)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmRed5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mantenimiento de la red"
        CType(Me.PopMenuConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_Mapa.ResumeLayout(False)
        CType(Me.pnlMapas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMapas.ResumeLayout(False)
        Me.Dev_Asignacion.ResumeLayout(False)
        CType(Me.pnlAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAsignacion.ResumeLayout(False)
        CType(Me.grdAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAsignacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Dev_Mantenimiento.ResumeLayout(False)
        Me.Dev_Mantenimiento.PerformLayout()
        CType(Me.pnlMantenimiento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMantenimiento.ResumeLayout(False)
        CType(Me.GC_PV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GC_PV.ResumeLayout(False)
        CType(Me.GroupControl32, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl32.ResumeLayout(False)
        Me.GroupControl32.PerformLayout()
        CType(Me.txtMantPVAM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
End Namespace
