Namespace SIMMIX_MAP
Partial Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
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
        Me.pnlSeleccion = New DevExpress.XtraEditors.PanelControl()
        Me.pcDatos = New DevExpress.XtraEditors.PanelControl()
        Me.UC_SelectorDatosMapa1 = New ZENVORIO.UC_SelectorDatosMapa()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_LstAñoHasta = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_LstMesHasta = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_LstAñoDesde = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_LstMesDesde = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabProducto = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpPMA = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPMA = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpBatalla = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstBatalla = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpVersion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstVersion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPromocion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPromocion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPrecio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPrecio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpPeso = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPeso = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCambio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCambio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpNumCil = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstNumCil = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCV = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCV = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCC = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCC = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpFuel = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstFuel = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpTraccion = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstTraccion = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpNPtas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstNPtas = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpBodytype = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstBodyType = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpModelYear = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstModelYear = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpEmisiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstEmisiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpAcabados = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstAcabados = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSerieAño = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSerieAño = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSerieMes = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSerieMes = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpModelo = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstModelo = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSegCC = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSegCC = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMarca = New DevExpress.XtraEditors.GroupControl()
        Me.btnMarcasFavoritas = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_LstMarca = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMercado = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMercado = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSubSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSubSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpLicencias = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstLicencias = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSegmento = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSegmento = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabTerritorio = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpAM = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstAM = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.grpPtosVenta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPtosVenta = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_txtFiltro = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_lblFiltro = New DevExpress.XtraEditors.LabelControl()
        Me.GrpCP = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCP = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMunicipio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstMunicipio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpProvincia = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstProvincia = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpZonas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpRegiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstRegiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_TabCanales = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpServicio = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstServicio = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpActividad = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstActividad = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpTipoMatricula = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstTipoMatricula = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpSubCanales = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstSubCanales = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpCanales = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCanales = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpRenting = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstRenting = New DevExpress.XtraEditors.ListBoxControl()
        Me.TileNavSeleccionDR = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.btnCerrar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.catBtnSeleccionRed = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnTileItem = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnTileSubItem = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.NavInicializar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavMapa = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.MapaMatr = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.MapaCuotas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavDatos = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavGenerar = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.DetalleRegiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DetalleProvincias = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DetalleCodPost = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.Detallezonas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DetalleConcesiones = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.DetallePDeVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeleccion.SuspendLayout()
        CType(Me.pcDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcDatos.SuspendLayout()
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabControl.SuspendLayout()
        Me.Dev_TabProducto.SuspendLayout()
        CType(Me.GrpPMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPMA.SuspendLayout()
        CType(Me.Dev_LstPMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpBatalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBatalla.SuspendLayout()
        CType(Me.Dev_LstBatalla, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpVersion.SuspendLayout()
        CType(Me.Dev_LstVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPromocion.SuspendLayout()
        CType(Me.Dev_LstPromocion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPrecio.SuspendLayout()
        CType(Me.Dev_LstPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPeso.SuspendLayout()
        CType(Me.Dev_LstPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCambio.SuspendLayout()
        CType(Me.Dev_LstCambio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpNumCil.SuspendLayout()
        CType(Me.Dev_LstNumCil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCV.SuspendLayout()
        CType(Me.Dev_LstCV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCC.SuspendLayout()
        CType(Me.Dev_LstCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFuel.SuspendLayout()
        CType(Me.Dev_LstFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTraccion.SuspendLayout()
        CType(Me.Dev_LstTraccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpNPtas.SuspendLayout()
        CType(Me.Dev_LstNPtas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpBodytype, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBodytype.SuspendLayout()
        CType(Me.Dev_LstBodyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpModelYear.SuspendLayout()
        CType(Me.Dev_LstModelYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpEmisiones.SuspendLayout()
        CType(Me.Dev_LstEmisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAcabados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAcabados.SuspendLayout()
        CType(Me.Dev_LstAcabados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSerieAño, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSerieAño.SuspendLayout()
        CType(Me.Dev_LstSerieAño, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSerieMes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSerieMes.SuspendLayout()
        CType(Me.Dev_LstSerieMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpModelo.SuspendLayout()
        CType(Me.Dev_LstModelo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSegCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSegCC.SuspendLayout()
        CType(Me.Dev_LstSegCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMarca.SuspendLayout()
        CType(Me.Dev_LstMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMercado.SuspendLayout()
        CType(Me.Dev_LstMercado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSubSegmento.SuspendLayout()
        CType(Me.Dev_LstSubSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpLicencias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpLicencias.SuspendLayout()
        CType(Me.Dev_LstLicencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSegmento.SuspendLayout()
        CType(Me.Dev_LstSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabTerritorio.SuspendLayout()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAM.SuspendLayout()
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConcesiones.SuspendLayout()
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPtosVenta.SuspendLayout()
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_txtFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCP.SuspendLayout()
        CType(Me.Dev_LstCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMunicipio.SuspendLayout()
        CType(Me.Dev_LstMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpProvincia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProvincia.SuspendLayout()
        CType(Me.Dev_LstProvincia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpZonas.SuspendLayout()
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRegiones.SuspendLayout()
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabCanales.SuspendLayout()
        CType(Me.GrpServicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpServicio.SuspendLayout()
        CType(Me.Dev_LstServicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpActividad.SuspendLayout()
        CType(Me.Dev_LstActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpTipoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTipoMatricula.SuspendLayout()
        CType(Me.Dev_LstTipoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpSubCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSubCanales.SuspendLayout()
        CType(Me.Dev_LstSubCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCanales.SuspendLayout()
        CType(Me.Dev_LstCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpRenting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRenting.SuspendLayout()
        CType(Me.Dev_LstRenting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavSeleccionDR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSeleccion
        '
        Me.pnlSeleccion.Controls.Add(Me.pcDatos)
        Me.pnlSeleccion.Controls.Add(Me.LabelControl2)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstAñoHasta)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstMesHasta)
        Me.pnlSeleccion.Controls.Add(Me.LabelControl1)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstAñoDesde)
        Me.pnlSeleccion.Controls.Add(Me.Dev_LstMesDesde)
        Me.pnlSeleccion.Controls.Add(Me.Dev_TabControl)
        Me.pnlSeleccion.Controls.Add(Me.TileNavSeleccionDR)
        Me.pnlSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.pnlSeleccion.LookAndFeel.SkinName = "Office 2013"
        Me.pnlSeleccion.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlSeleccion.Name = "pnlSeleccion"
        Me.pnlSeleccion.Size = New System.Drawing.Size(1042, 504)
        Me.pnlSeleccion.TabIndex = 8
        '
        'pcDatos
        '
        Me.pcDatos.Controls.Add(Me.UC_SelectorDatosMapa1)
        Me.pcDatos.Location = New System.Drawing.Point(414, 26)
        Me.pcDatos.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.pcDatos.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pcDatos.Name = "pcDatos"
        Me.pcDatos.Size = New System.Drawing.Size(535, 323)
        Me.pcDatos.TabIndex = 206
        Me.pcDatos.Visible = False
        '
        'UC_SelectorDatosMapa1
        '
        Me.UC_SelectorDatosMapa1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_SelectorDatosMapa1.Location = New System.Drawing.Point(2, 2)
        Me.UC_SelectorDatosMapa1.LookAndFeel.SkinName = "Office 2013"
        Me.UC_SelectorDatosMapa1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UC_SelectorDatosMapa1.Name = "UC_SelectorDatosMapa1"
        Me.UC_SelectorDatosMapa1.Size = New System.Drawing.Size(531, 319)
        Me.UC_SelectorDatosMapa1.TabIndex = 206
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(11, 278)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(33, 13)
        Me.LabelControl2.TabIndex = 204
        Me.LabelControl2.Text = "Hasta"
        '
        'Dev_LstAñoHasta
        '
        Me.Dev_LstAñoHasta.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstAñoHasta.Location = New System.Drawing.Point(6, 297)
        Me.Dev_LstAñoHasta.Name = "Dev_LstAñoHasta"
        Me.Dev_LstAñoHasta.Size = New System.Drawing.Size(66, 194)
        Me.Dev_LstAñoHasta.TabIndex = 198
        '
        'Dev_LstMesHasta
        '
        Me.Dev_LstMesHasta.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstMesHasta.Location = New System.Drawing.Point(73, 297)
        Me.Dev_LstMesHasta.Name = "Dev_LstMesHasta"
        Me.Dev_LstMesHasta.Size = New System.Drawing.Size(81, 194)
        Me.Dev_LstMesHasta.TabIndex = 201
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(11, 55)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl1.TabIndex = 203
        Me.LabelControl1.Text = "Desde"
        '
        'Dev_LstAñoDesde
        '
        Me.Dev_LstAñoDesde.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstAñoDesde.Location = New System.Drawing.Point(6, 74)
        Me.Dev_LstAñoDesde.Name = "Dev_LstAñoDesde"
        Me.Dev_LstAñoDesde.Size = New System.Drawing.Size(66, 194)
        Me.Dev_LstAñoDesde.TabIndex = 199
        '
        'Dev_LstMesDesde
        '
        Me.Dev_LstMesDesde.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstMesDesde.Location = New System.Drawing.Point(73, 74)
        Me.Dev_LstMesDesde.Name = "Dev_LstMesDesde"
        Me.Dev_LstMesDesde.Size = New System.Drawing.Size(81, 194)
        Me.Dev_LstMesDesde.TabIndex = 200
        '
        'Dev_TabControl
        '
        Me.Dev_TabControl.Location = New System.Drawing.Point(160, 74)
        Me.Dev_TabControl.Name = "Dev_TabControl"
        Me.Dev_TabControl.SelectedTabPage = Me.Dev_TabProducto
        Me.Dev_TabControl.Size = New System.Drawing.Size(848, 417)
        Me.Dev_TabControl.TabIndex = 202
        Me.Dev_TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabProducto, Me.Dev_TabTerritorio, Me.Dev_TabCanales})
        '
        'Dev_TabProducto
        '
        Me.Dev_TabProducto.Controls.Add(Me.GrpPMA)
        Me.Dev_TabProducto.Controls.Add(Me.GrpBatalla)
        Me.Dev_TabProducto.Controls.Add(Me.GrpVersion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPromocion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPrecio)
        Me.Dev_TabProducto.Controls.Add(Me.GrpPeso)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCambio)
        Me.Dev_TabProducto.Controls.Add(Me.GrpNumCil)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCV)
        Me.Dev_TabProducto.Controls.Add(Me.GrpCC)
        Me.Dev_TabProducto.Controls.Add(Me.GrpFuel)
        Me.Dev_TabProducto.Controls.Add(Me.GrpTraccion)
        Me.Dev_TabProducto.Controls.Add(Me.GrpNPtas)
        Me.Dev_TabProducto.Controls.Add(Me.GrpBodytype)
        Me.Dev_TabProducto.Controls.Add(Me.GrpModelYear)
        Me.Dev_TabProducto.Controls.Add(Me.GrpEmisiones)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSerieAño)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSerieMes)
        Me.Dev_TabProducto.Controls.Add(Me.GrpModelo)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSegCC)
        Me.Dev_TabProducto.Controls.Add(Me.GrpMarca)
        Me.Dev_TabProducto.Controls.Add(Me.GrpMercado)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSubSegmento)
        Me.Dev_TabProducto.Controls.Add(Me.GrpLicencias)
        Me.Dev_TabProducto.Controls.Add(Me.GrpSegmento)
        Me.Dev_TabProducto.Name = "Dev_TabProducto"
        Me.Dev_TabProducto.Size = New System.Drawing.Size(846, 392)
        Me.Dev_TabProducto.Text = "Selección de Producto"
        '
        'GrpPMA
        '
        Me.GrpPMA.Controls.Add(Me.Dev_LstPMA)
        Me.GrpPMA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPMA.Location = New System.Drawing.Point(533, 359)
        Me.GrpPMA.Name = "GrpPMA"
        Me.GrpPMA.Size = New System.Drawing.Size(103, 23)
        Me.GrpPMA.TabIndex = 37
        Me.GrpPMA.Text = "PMA"
        Me.GrpPMA.Visible = False
        '
        'Dev_LstPMA
        '
        Me.Dev_LstPMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPMA.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstPMA.Name = "Dev_LstPMA"
        Me.Dev_LstPMA.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPMA.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstPMA.TabIndex = 0
        '
        'GrpBatalla
        '
        Me.GrpBatalla.Controls.Add(Me.Dev_LstBatalla)
        Me.GrpBatalla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpBatalla.Location = New System.Drawing.Point(531, 336)
        Me.GrpBatalla.Name = "GrpBatalla"
        Me.GrpBatalla.Size = New System.Drawing.Size(103, 23)
        Me.GrpBatalla.TabIndex = 36
        Me.GrpBatalla.Text = "Batalla"
        Me.GrpBatalla.Visible = False
        '
        'Dev_LstBatalla
        '
        Me.Dev_LstBatalla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstBatalla.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstBatalla.Name = "Dev_LstBatalla"
        Me.Dev_LstBatalla.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstBatalla.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstBatalla.TabIndex = 0
        '
        'GrpVersion
        '
        Me.GrpVersion.Controls.Add(Me.Dev_LstVersion)
        Me.GrpVersion.Location = New System.Drawing.Point(533, 246)
        Me.GrpVersion.Name = "GrpVersion"
        Me.GrpVersion.Size = New System.Drawing.Size(103, 23)
        Me.GrpVersion.TabIndex = 34
        Me.GrpVersion.Text = "Acabado/Versión"
        '
        'Dev_LstVersion
        '
        Me.Dev_LstVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstVersion.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstVersion.Name = "Dev_LstVersion"
        Me.Dev_LstVersion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstVersion.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstVersion.TabIndex = 0
        '
        'GrpPromocion
        '
        Me.GrpPromocion.Controls.Add(Me.Dev_LstPromocion)
        Me.GrpPromocion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPromocion.Location = New System.Drawing.Point(533, 228)
        Me.GrpPromocion.Name = "GrpPromocion"
        Me.GrpPromocion.Size = New System.Drawing.Size(103, 23)
        Me.GrpPromocion.TabIndex = 33
        Me.GrpPromocion.Text = "Pr. Desc."
        '
        'Dev_LstPromocion
        '
        Me.Dev_LstPromocion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPromocion.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstPromocion.Name = "Dev_LstPromocion"
        Me.Dev_LstPromocion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPromocion.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstPromocion.TabIndex = 0
        '
        'GrpPrecio
        '
        Me.GrpPrecio.Controls.Add(Me.Dev_LstPrecio)
        Me.GrpPrecio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPrecio.Location = New System.Drawing.Point(533, 208)
        Me.GrpPrecio.Name = "GrpPrecio"
        Me.GrpPrecio.Size = New System.Drawing.Size(103, 23)
        Me.GrpPrecio.TabIndex = 32
        Me.GrpPrecio.Text = "Precio"
        '
        'Dev_LstPrecio
        '
        Me.Dev_LstPrecio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPrecio.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstPrecio.Name = "Dev_LstPrecio"
        Me.Dev_LstPrecio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPrecio.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstPrecio.TabIndex = 0
        '
        'GrpPeso
        '
        Me.GrpPeso.Controls.Add(Me.Dev_LstPeso)
        Me.GrpPeso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpPeso.Location = New System.Drawing.Point(533, 188)
        Me.GrpPeso.Name = "GrpPeso"
        Me.GrpPeso.Size = New System.Drawing.Size(103, 23)
        Me.GrpPeso.TabIndex = 31
        Me.GrpPeso.Text = "Peso / PMA"
        '
        'Dev_LstPeso
        '
        Me.Dev_LstPeso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPeso.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstPeso.Name = "Dev_LstPeso"
        Me.Dev_LstPeso.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPeso.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstPeso.TabIndex = 0
        '
        'GrpCambio
        '
        Me.GrpCambio.Controls.Add(Me.Dev_LstCambio)
        Me.GrpCambio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCambio.Location = New System.Drawing.Point(533, 168)
        Me.GrpCambio.Name = "GrpCambio"
        Me.GrpCambio.Size = New System.Drawing.Size(103, 23)
        Me.GrpCambio.TabIndex = 30
        Me.GrpCambio.Text = "Cambio"
        '
        'Dev_LstCambio
        '
        Me.Dev_LstCambio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCambio.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCambio.Name = "Dev_LstCambio"
        Me.Dev_LstCambio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCambio.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstCambio.TabIndex = 0
        '
        'GrpNumCil
        '
        Me.GrpNumCil.Controls.Add(Me.Dev_LstNumCil)
        Me.GrpNumCil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpNumCil.Location = New System.Drawing.Point(533, 148)
        Me.GrpNumCil.Name = "GrpNumCil"
        Me.GrpNumCil.Size = New System.Drawing.Size(103, 23)
        Me.GrpNumCil.TabIndex = 28
        Me.GrpNumCil.Text = "Nº Cilindros"
        '
        'Dev_LstNumCil
        '
        Me.Dev_LstNumCil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNumCil.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstNumCil.Name = "Dev_LstNumCil"
        Me.Dev_LstNumCil.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNumCil.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstNumCil.TabIndex = 0
        '
        'GrpCV
        '
        Me.GrpCV.Controls.Add(Me.Dev_LstCV)
        Me.GrpCV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCV.Location = New System.Drawing.Point(533, 128)
        Me.GrpCV.Name = "GrpCV"
        Me.GrpCV.Size = New System.Drawing.Size(103, 23)
        Me.GrpCV.TabIndex = 29
        Me.GrpCV.Text = "CV."
        '
        'Dev_LstCV
        '
        Me.Dev_LstCV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCV.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCV.Name = "Dev_LstCV"
        Me.Dev_LstCV.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCV.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstCV.TabIndex = 0
        '
        'GrpCC
        '
        Me.GrpCC.Controls.Add(Me.Dev_LstCC)
        Me.GrpCC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpCC.Location = New System.Drawing.Point(533, 108)
        Me.GrpCC.Name = "GrpCC"
        Me.GrpCC.Size = New System.Drawing.Size(103, 23)
        Me.GrpCC.TabIndex = 27
        Me.GrpCC.Text = "CC."
        '
        'Dev_LstCC
        '
        Me.Dev_LstCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCC.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCC.Name = "Dev_LstCC"
        Me.Dev_LstCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCC.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstCC.TabIndex = 0
        '
        'GrpFuel
        '
        Me.GrpFuel.Controls.Add(Me.Dev_LstFuel)
        Me.GrpFuel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpFuel.Location = New System.Drawing.Point(533, 88)
        Me.GrpFuel.Name = "GrpFuel"
        Me.GrpFuel.Size = New System.Drawing.Size(103, 23)
        Me.GrpFuel.TabIndex = 26
        Me.GrpFuel.Text = "Fuel / Co2"
        '
        'Dev_LstFuel
        '
        Me.Dev_LstFuel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstFuel.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstFuel.Name = "Dev_LstFuel"
        Me.Dev_LstFuel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstFuel.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstFuel.TabIndex = 0
        '
        'GrpTraccion
        '
        Me.GrpTraccion.Controls.Add(Me.Dev_LstTraccion)
        Me.GrpTraccion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpTraccion.Location = New System.Drawing.Point(533, 68)
        Me.GrpTraccion.Name = "GrpTraccion"
        Me.GrpTraccion.Size = New System.Drawing.Size(103, 23)
        Me.GrpTraccion.TabIndex = 25
        Me.GrpTraccion.Text = "Tracción"
        '
        'Dev_LstTraccion
        '
        Me.Dev_LstTraccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstTraccion.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstTraccion.Name = "Dev_LstTraccion"
        Me.Dev_LstTraccion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstTraccion.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstTraccion.TabIndex = 0
        '
        'GrpNPtas
        '
        Me.GrpNPtas.Controls.Add(Me.Dev_LstNPtas)
        Me.GrpNPtas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpNPtas.Location = New System.Drawing.Point(533, 48)
        Me.GrpNPtas.Name = "GrpNPtas"
        Me.GrpNPtas.Size = New System.Drawing.Size(103, 23)
        Me.GrpNPtas.TabIndex = 22
        Me.GrpNPtas.Text = "Batalla/NºPuert."
        '
        'Dev_LstNPtas
        '
        Me.Dev_LstNPtas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstNPtas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstNPtas.Name = "Dev_LstNPtas"
        Me.Dev_LstNPtas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstNPtas.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstNPtas.TabIndex = 0
        '
        'GrpBodytype
        '
        Me.GrpBodytype.Controls.Add(Me.Dev_LstBodyType)
        Me.GrpBodytype.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpBodytype.Location = New System.Drawing.Point(533, 28)
        Me.GrpBodytype.Name = "GrpBodytype"
        Me.GrpBodytype.Size = New System.Drawing.Size(103, 23)
        Me.GrpBodytype.TabIndex = 23
        Me.GrpBodytype.Text = "BodyType"
        '
        'Dev_LstBodyType
        '
        Me.Dev_LstBodyType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstBodyType.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstBodyType.Name = "Dev_LstBodyType"
        Me.Dev_LstBodyType.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstBodyType.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstBodyType.TabIndex = 0
        '
        'GrpModelYear
        '
        Me.GrpModelYear.Controls.Add(Me.Dev_LstModelYear)
        Me.GrpModelYear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpModelYear.Location = New System.Drawing.Point(533, 8)
        Me.GrpModelYear.Name = "GrpModelYear"
        Me.GrpModelYear.Size = New System.Drawing.Size(103, 23)
        Me.GrpModelYear.TabIndex = 20
        Me.GrpModelYear.Text = "Serie"
        '
        'Dev_LstModelYear
        '
        Me.Dev_LstModelYear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelYear.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstModelYear.Name = "Dev_LstModelYear"
        Me.Dev_LstModelYear.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelYear.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstModelYear.TabIndex = 0
        '
        'GrpEmisiones
        '
        Me.GrpEmisiones.Controls.Add(Me.Dev_LstEmisiones)
        Me.GrpEmisiones.Controls.Add(Me.GrpAcabados)
        Me.GrpEmisiones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpEmisiones.Location = New System.Drawing.Point(533, 312)
        Me.GrpEmisiones.Name = "GrpEmisiones"
        Me.GrpEmisiones.Size = New System.Drawing.Size(103, 23)
        Me.GrpEmisiones.TabIndex = 21
        Me.GrpEmisiones.Text = "Emisiones"
        Me.GrpEmisiones.Visible = False
        '
        'Dev_LstEmisiones
        '
        Me.Dev_LstEmisiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstEmisiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstEmisiones.Name = "Dev_LstEmisiones"
        Me.Dev_LstEmisiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstEmisiones.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstEmisiones.TabIndex = 0
        '
        'GrpAcabados
        '
        Me.GrpAcabados.Controls.Add(Me.Dev_LstAcabados)
        Me.GrpAcabados.Location = New System.Drawing.Point(0, 21)
        Me.GrpAcabados.Name = "GrpAcabados"
        Me.GrpAcabados.Size = New System.Drawing.Size(103, 23)
        Me.GrpAcabados.TabIndex = 22
        Me.GrpAcabados.Text = "Acabados"
        Me.GrpAcabados.Visible = False
        '
        'Dev_LstAcabados
        '
        Me.Dev_LstAcabados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstAcabados.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstAcabados.Name = "Dev_LstAcabados"
        Me.Dev_LstAcabados.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstAcabados.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstAcabados.TabIndex = 0
        '
        'GrpSerieAño
        '
        Me.GrpSerieAño.Controls.Add(Me.Dev_LstSerieAño)
        Me.GrpSerieAño.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSerieAño.Location = New System.Drawing.Point(533, 266)
        Me.GrpSerieAño.Name = "GrpSerieAño"
        Me.GrpSerieAño.Size = New System.Drawing.Size(103, 23)
        Me.GrpSerieAño.TabIndex = 24
        Me.GrpSerieAño.Text = "Año Serie"
        Me.GrpSerieAño.Visible = False
        '
        'Dev_LstSerieAño
        '
        Me.Dev_LstSerieAño.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieAño.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSerieAño.Name = "Dev_LstSerieAño"
        Me.Dev_LstSerieAño.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieAño.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstSerieAño.TabIndex = 0
        '
        'GrpSerieMes
        '
        Me.GrpSerieMes.Controls.Add(Me.Dev_LstSerieMes)
        Me.GrpSerieMes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSerieMes.Location = New System.Drawing.Point(533, 288)
        Me.GrpSerieMes.Name = "GrpSerieMes"
        Me.GrpSerieMes.Size = New System.Drawing.Size(103, 23)
        Me.GrpSerieMes.TabIndex = 35
        Me.GrpSerieMes.Text = "Mes Serie"
        Me.GrpSerieMes.Visible = False
        '
        'Dev_LstSerieMes
        '
        Me.Dev_LstSerieMes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSerieMes.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSerieMes.Name = "Dev_LstSerieMes"
        Me.Dev_LstSerieMes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSerieMes.Size = New System.Drawing.Size(99, 0)
        Me.Dev_LstSerieMes.TabIndex = 0
        '
        'GrpModelo
        '
        Me.GrpModelo.Controls.Add(Me.Dev_LstModelo)
        Me.GrpModelo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpModelo.Location = New System.Drawing.Point(399, 8)
        Me.GrpModelo.Name = "GrpModelo"
        Me.GrpModelo.Size = New System.Drawing.Size(130, 381)
        Me.GrpModelo.TabIndex = 15
        Me.GrpModelo.Text = "Modelo"
        '
        'Dev_LstModelo
        '
        Me.Dev_LstModelo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstModelo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstModelo.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstModelo.Name = "Dev_LstModelo"
        Me.Dev_LstModelo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstModelo.Size = New System.Drawing.Size(126, 358)
        Me.Dev_LstModelo.TabIndex = 0
        '
        'GrpSegCC
        '
        Me.GrpSegCC.Controls.Add(Me.Dev_LstSegCC)
        Me.GrpSegCC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSegCC.Location = New System.Drawing.Point(3, 264)
        Me.GrpSegCC.Name = "GrpSegCC"
        Me.GrpSegCC.Size = New System.Drawing.Size(130, 125)
        Me.GrpSegCC.TabIndex = 5
        Me.GrpSegCC.Text = "Segmento CC."
        '
        'Dev_LstSegCC
        '
        Me.Dev_LstSegCC.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSegCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegCC.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSegCC.Name = "Dev_LstSegCC"
        Me.Dev_LstSegCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegCC.Size = New System.Drawing.Size(126, 102)
        Me.Dev_LstSegCC.TabIndex = 0
        '
        'GrpMarca
        '
        Me.GrpMarca.Controls.Add(Me.btnMarcasFavoritas)
        Me.GrpMarca.Controls.Add(Me.Dev_LstMarca)
        Me.GrpMarca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpMarca.Location = New System.Drawing.Point(267, 8)
        Me.GrpMarca.Name = "GrpMarca"
        Me.GrpMarca.Size = New System.Drawing.Size(130, 381)
        Me.GrpMarca.TabIndex = 14
        Me.GrpMarca.Text = "Marca"
        '
        'btnMarcasFavoritas
        '
        Me.btnMarcasFavoritas.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnMarcasFavoritas.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnMarcasFavoritas.Appearance.Options.UseBackColor = True
        Me.btnMarcasFavoritas.Appearance.Options.UseFont = True
        Me.btnMarcasFavoritas.Location = New System.Drawing.Point(122, -32)
        Me.btnMarcasFavoritas.Name = "btnMarcasFavoritas"
        Me.btnMarcasFavoritas.Size = New System.Drawing.Size(169, 26)
        Me.btnMarcasFavoritas.TabIndex = 1
        Me.btnMarcasFavoritas.Text = "Guardar como marcas favoritas"
        Me.btnMarcasFavoritas.ToolTipTitle = "Seleccionar marcas favoritas"
        '
        'Dev_LstMarca
        '
        Me.Dev_LstMarca.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Dev_LstMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMarca.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstMarca.Name = "Dev_LstMarca"
        Me.Dev_LstMarca.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMarca.Size = New System.Drawing.Size(126, 358)
        Me.Dev_LstMarca.TabIndex = 0
        '
        'GrpMercado
        '
        Me.GrpMercado.Controls.Add(Me.Dev_LstMercado)
        Me.GrpMercado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpMercado.Location = New System.Drawing.Point(5, 142)
        Me.GrpMercado.Name = "GrpMercado"
        Me.GrpMercado.Size = New System.Drawing.Size(130, 119)
        Me.GrpMercado.TabIndex = 4
        Me.GrpMercado.Text = "Mercado"
        '
        'Dev_LstMercado
        '
        Me.Dev_LstMercado.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstMercado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMercado.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstMercado.Name = "Dev_LstMercado"
        Me.Dev_LstMercado.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMercado.Size = New System.Drawing.Size(126, 96)
        Me.Dev_LstMercado.TabIndex = 0
        '
        'GrpSubSegmento
        '
        Me.GrpSubSegmento.Controls.Add(Me.Dev_LstSubSegmento)
        Me.GrpSubSegmento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSubSegmento.Location = New System.Drawing.Point(136, 211)
        Me.GrpSubSegmento.Name = "GrpSubSegmento"
        Me.GrpSubSegmento.Size = New System.Drawing.Size(128, 178)
        Me.GrpSubSegmento.TabIndex = 13
        Me.GrpSubSegmento.Text = "Sub Segmento"
        '
        'Dev_LstSubSegmento
        '
        Me.Dev_LstSubSegmento.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSubSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSubSegmento.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSubSegmento.Name = "Dev_LstSubSegmento"
        Me.Dev_LstSubSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSubSegmento.Size = New System.Drawing.Size(124, 155)
        Me.Dev_LstSubSegmento.TabIndex = 0
        '
        'GrpLicencias
        '
        Me.GrpLicencias.Controls.Add(Me.Dev_LstLicencias)
        Me.GrpLicencias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpLicencias.Location = New System.Drawing.Point(3, 8)
        Me.GrpLicencias.Name = "GrpLicencias"
        Me.GrpLicencias.Size = New System.Drawing.Size(130, 130)
        Me.GrpLicencias.TabIndex = 3
        Me.GrpLicencias.Text = "Licencias"
        '
        'Dev_LstLicencias
        '
        Me.Dev_LstLicencias.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstLicencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstLicencias.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstLicencias.Name = "Dev_LstLicencias"
        Me.Dev_LstLicencias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstLicencias.Size = New System.Drawing.Size(126, 107)
        Me.Dev_LstLicencias.TabIndex = 0
        '
        'GrpSegmento
        '
        Me.GrpSegmento.Controls.Add(Me.Dev_LstSegmento)
        Me.GrpSegmento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GrpSegmento.Location = New System.Drawing.Point(136, 8)
        Me.GrpSegmento.Name = "GrpSegmento"
        Me.GrpSegmento.Size = New System.Drawing.Size(128, 201)
        Me.GrpSegmento.TabIndex = 12
        Me.GrpSegmento.Text = "Segmento"
        '
        'Dev_LstSegmento
        '
        Me.Dev_LstSegmento.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSegmento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSegmento.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSegmento.Name = "Dev_LstSegmento"
        Me.Dev_LstSegmento.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSegmento.Size = New System.Drawing.Size(124, 178)
        Me.Dev_LstSegmento.TabIndex = 0
        '
        'Dev_TabTerritorio
        '
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpAM)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpConcesiones)
        Me.Dev_TabTerritorio.Controls.Add(Me.grpPtosVenta)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_txtFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_lblFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpCP)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpMunicipio)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpProvincia)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpZonas)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpRegiones)
        Me.Dev_TabTerritorio.Name = "Dev_TabTerritorio"
        Me.Dev_TabTerritorio.Size = New System.Drawing.Size(846, 392)
        Me.Dev_TabTerritorio.Text = "Selección de Territorio"
        '
        'GrpAM
        '
        Me.GrpAM.Controls.Add(Me.Dev_LstAM)
        Me.GrpAM.Enabled = False
        Me.GrpAM.Location = New System.Drawing.Point(139, 8)
        Me.GrpAM.Name = "GrpAM"
        Me.GrpAM.Size = New System.Drawing.Size(130, 98)
        Me.GrpAM.TabIndex = 20
        Me.GrpAM.Text = "Area Manager"
        '
        'Dev_LstAM
        '
        Me.Dev_LstAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstAM.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstAM.Name = "Dev_LstAM"
        Me.Dev_LstAM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstAM.Size = New System.Drawing.Size(126, 75)
        Me.Dev_LstAM.TabIndex = 0
        '
        'GrpConcesiones
        '
        Me.GrpConcesiones.Controls.Add(Me.Dev_LstConcesiones)
        Me.GrpConcesiones.Enabled = False
        Me.GrpConcesiones.Location = New System.Drawing.Point(272, 8)
        Me.GrpConcesiones.Name = "GrpConcesiones"
        Me.GrpConcesiones.Size = New System.Drawing.Size(194, 381)
        Me.GrpConcesiones.TabIndex = 12
        Me.GrpConcesiones.Text = "Concesiones"
        '
        'Dev_LstConcesiones
        '
        Me.Dev_LstConcesiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstConcesiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstConcesiones.Name = "Dev_LstConcesiones"
        Me.Dev_LstConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstConcesiones.Size = New System.Drawing.Size(190, 358)
        Me.Dev_LstConcesiones.TabIndex = 0
        '
        'grpPtosVenta
        '
        Me.grpPtosVenta.Controls.Add(Me.Dev_LstPtosVenta)
        Me.grpPtosVenta.Enabled = False
        Me.grpPtosVenta.Location = New System.Drawing.Point(272, 172)
        Me.grpPtosVenta.Name = "grpPtosVenta"
        Me.grpPtosVenta.Size = New System.Drawing.Size(194, 100)
        Me.grpPtosVenta.TabIndex = 19
        Me.grpPtosVenta.Text = "Puntos de Venta"
        '
        'Dev_LstPtosVenta
        '
        Me.Dev_LstPtosVenta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPtosVenta.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstPtosVenta.Name = "Dev_LstPtosVenta"
        Me.Dev_LstPtosVenta.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPtosVenta.Size = New System.Drawing.Size(190, 77)
        Me.Dev_LstPtosVenta.TabIndex = 0
        '
        'Dev_txtFiltro
        '
        Me.Dev_txtFiltro.Enabled = False
        Me.Dev_txtFiltro.Location = New System.Drawing.Point(670, 371)
        Me.Dev_txtFiltro.Name = "Dev_txtFiltro"
        Me.Dev_txtFiltro.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtFiltro.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtFiltro.Size = New System.Drawing.Size(98, 20)
        Me.Dev_txtFiltro.TabIndex = 18
        '
        'Dev_lblFiltro
        '
        Me.Dev_lblFiltro.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblFiltro.Appearance.Options.UseFont = True
        Me.Dev_lblFiltro.Enabled = False
        Me.Dev_lblFiltro.Location = New System.Drawing.Point(603, 374)
        Me.Dev_lblFiltro.Name = "Dev_lblFiltro"
        Me.Dev_lblFiltro.Size = New System.Drawing.Size(59, 13)
        Me.Dev_lblFiltro.TabIndex = 17
        Me.Dev_lblFiltro.Text = "Filtrar por:"
        '
        'GrpCP
        '
        Me.GrpCP.Controls.Add(Me.Dev_LstCP)
        Me.GrpCP.Location = New System.Drawing.Point(774, 8)
        Me.GrpCP.Name = "GrpCP"
        Me.GrpCP.Size = New System.Drawing.Size(64, 381)
        Me.GrpCP.TabIndex = 14
        Me.GrpCP.Text = "Cp."
        '
        'Dev_LstCP
        '
        Me.Dev_LstCP.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCP.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCP.Name = "Dev_LstCP"
        Me.Dev_LstCP.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCP.Size = New System.Drawing.Size(60, 358)
        Me.Dev_LstCP.TabIndex = 0
        '
        'GrpMunicipio
        '
        Me.GrpMunicipio.Controls.Add(Me.Dev_LstMunicipio)
        Me.GrpMunicipio.Location = New System.Drawing.Point(603, 8)
        Me.GrpMunicipio.Name = "GrpMunicipio"
        Me.GrpMunicipio.Size = New System.Drawing.Size(167, 357)
        Me.GrpMunicipio.TabIndex = 16
        Me.GrpMunicipio.Text = "Municipio"
        '
        'Dev_LstMunicipio
        '
        Me.Dev_LstMunicipio.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstMunicipio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMunicipio.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstMunicipio.Name = "Dev_LstMunicipio"
        Me.Dev_LstMunicipio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMunicipio.Size = New System.Drawing.Size(163, 334)
        Me.Dev_LstMunicipio.TabIndex = 0
        '
        'GrpProvincia
        '
        Me.GrpProvincia.Controls.Add(Me.Dev_LstProvincia)
        Me.GrpProvincia.Enabled = False
        Me.GrpProvincia.Location = New System.Drawing.Point(470, 8)
        Me.GrpProvincia.Name = "GrpProvincia"
        Me.GrpProvincia.Size = New System.Drawing.Size(130, 381)
        Me.GrpProvincia.TabIndex = 15
        Me.GrpProvincia.Text = "Provincia"
        '
        'Dev_LstProvincia
        '
        Me.Dev_LstProvincia.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstProvincia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstProvincia.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstProvincia.Name = "Dev_LstProvincia"
        Me.Dev_LstProvincia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstProvincia.Size = New System.Drawing.Size(126, 358)
        Me.Dev_LstProvincia.TabIndex = 0
        '
        'GrpZonas
        '
        Me.GrpZonas.Controls.Add(Me.Dev_LstZonas)
        Me.GrpZonas.Enabled = False
        Me.GrpZonas.Location = New System.Drawing.Point(138, 110)
        Me.GrpZonas.Name = "GrpZonas"
        Me.GrpZonas.Size = New System.Drawing.Size(130, 279)
        Me.GrpZonas.TabIndex = 13
        Me.GrpZonas.Text = "Zonas"
        '
        'Dev_LstZonas
        '
        Me.Dev_LstZonas.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstZonas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstZonas.Name = "Dev_LstZonas"
        Me.Dev_LstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstZonas.Size = New System.Drawing.Size(126, 256)
        Me.Dev_LstZonas.TabIndex = 0
        '
        'GrpRegiones
        '
        Me.GrpRegiones.Controls.Add(Me.Dev_LstRegiones)
        Me.GrpRegiones.Enabled = False
        Me.GrpRegiones.Location = New System.Drawing.Point(5, 8)
        Me.GrpRegiones.Name = "GrpRegiones"
        Me.GrpRegiones.Size = New System.Drawing.Size(130, 381)
        Me.GrpRegiones.TabIndex = 11
        Me.GrpRegiones.Text = "Regiones"
        '
        'Dev_LstRegiones
        '
        Me.Dev_LstRegiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRegiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstRegiones.Name = "Dev_LstRegiones"
        Me.Dev_LstRegiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRegiones.Size = New System.Drawing.Size(126, 358)
        Me.Dev_LstRegiones.TabIndex = 0
        '
        'Dev_TabCanales
        '
        Me.Dev_TabCanales.Controls.Add(Me.GrpServicio)
        Me.Dev_TabCanales.Controls.Add(Me.GrpActividad)
        Me.Dev_TabCanales.Controls.Add(Me.GrpTipoMatricula)
        Me.Dev_TabCanales.Controls.Add(Me.GrpSubCanales)
        Me.Dev_TabCanales.Controls.Add(Me.GrpCanales)
        Me.Dev_TabCanales.Controls.Add(Me.GrpRenting)
        Me.Dev_TabCanales.Name = "Dev_TabCanales"
        Me.Dev_TabCanales.Size = New System.Drawing.Size(846, 392)
        Me.Dev_TabCanales.Text = "Selección de Canales"
        '
        'GrpServicio
        '
        Me.GrpServicio.Controls.Add(Me.Dev_LstServicio)
        Me.GrpServicio.Location = New System.Drawing.Point(657, 8)
        Me.GrpServicio.Name = "GrpServicio"
        Me.GrpServicio.Size = New System.Drawing.Size(155, 381)
        Me.GrpServicio.TabIndex = 15
        Me.GrpServicio.Text = "Servicio"
        '
        'Dev_LstServicio
        '
        Me.Dev_LstServicio.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstServicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstServicio.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstServicio.Name = "Dev_LstServicio"
        Me.Dev_LstServicio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstServicio.Size = New System.Drawing.Size(151, 358)
        Me.Dev_LstServicio.TabIndex = 0
        '
        'GrpActividad
        '
        Me.GrpActividad.Controls.Add(Me.Dev_LstActividad)
        Me.GrpActividad.Location = New System.Drawing.Point(494, 8)
        Me.GrpActividad.Name = "GrpActividad"
        Me.GrpActividad.Size = New System.Drawing.Size(155, 381)
        Me.GrpActividad.TabIndex = 14
        Me.GrpActividad.Text = "Actividad"
        '
        'Dev_LstActividad
        '
        Me.Dev_LstActividad.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstActividad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstActividad.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstActividad.Name = "Dev_LstActividad"
        Me.Dev_LstActividad.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstActividad.Size = New System.Drawing.Size(151, 358)
        Me.Dev_LstActividad.TabIndex = 0
        '
        'GrpTipoMatricula
        '
        Me.GrpTipoMatricula.Controls.Add(Me.Dev_LstTipoMatricula)
        Me.GrpTipoMatricula.Location = New System.Drawing.Point(330, 8)
        Me.GrpTipoMatricula.Name = "GrpTipoMatricula"
        Me.GrpTipoMatricula.Size = New System.Drawing.Size(155, 381)
        Me.GrpTipoMatricula.TabIndex = 13
        Me.GrpTipoMatricula.Text = "Tipo de matrícula"
        '
        'Dev_LstTipoMatricula
        '
        Me.Dev_LstTipoMatricula.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstTipoMatricula.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstTipoMatricula.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstTipoMatricula.Name = "Dev_LstTipoMatricula"
        Me.Dev_LstTipoMatricula.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstTipoMatricula.Size = New System.Drawing.Size(151, 358)
        Me.Dev_LstTipoMatricula.TabIndex = 0
        '
        'GrpSubCanales
        '
        Me.GrpSubCanales.Controls.Add(Me.Dev_LstSubCanales)
        Me.GrpSubCanales.Location = New System.Drawing.Point(167, 8)
        Me.GrpSubCanales.Name = "GrpSubCanales"
        Me.GrpSubCanales.Size = New System.Drawing.Size(155, 381)
        Me.GrpSubCanales.TabIndex = 12
        Me.GrpSubCanales.Text = "Subcanales"
        '
        'Dev_LstSubCanales
        '
        Me.Dev_LstSubCanales.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstSubCanales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstSubCanales.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstSubCanales.Name = "Dev_LstSubCanales"
        Me.Dev_LstSubCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstSubCanales.Size = New System.Drawing.Size(151, 358)
        Me.Dev_LstSubCanales.TabIndex = 0
        '
        'GrpCanales
        '
        Me.GrpCanales.Controls.Add(Me.Dev_LstCanales)
        Me.GrpCanales.Location = New System.Drawing.Point(3, 199)
        Me.GrpCanales.Name = "GrpCanales"
        Me.GrpCanales.Size = New System.Drawing.Size(155, 190)
        Me.GrpCanales.TabIndex = 11
        Me.GrpCanales.Text = "Canales"
        '
        'Dev_LstCanales
        '
        Me.Dev_LstCanales.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstCanales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCanales.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCanales.Name = "Dev_LstCanales"
        Me.Dev_LstCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCanales.Size = New System.Drawing.Size(151, 167)
        Me.Dev_LstCanales.TabIndex = 0
        '
        'GrpRenting
        '
        Me.GrpRenting.Controls.Add(Me.Dev_LstRenting)
        Me.GrpRenting.Location = New System.Drawing.Point(3, 8)
        Me.GrpRenting.Name = "GrpRenting"
        Me.GrpRenting.Size = New System.Drawing.Size(155, 162)
        Me.GrpRenting.TabIndex = 16
        Me.GrpRenting.Text = "Renting"
        '
        'Dev_LstRenting
        '
        Me.Dev_LstRenting.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstRenting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRenting.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstRenting.Name = "Dev_LstRenting"
        Me.Dev_LstRenting.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRenting.Size = New System.Drawing.Size(151, 139)
        Me.Dev_LstRenting.TabIndex = 0
        '
        'TileNavSeleccionDR
        '
        Me.TileNavSeleccionDR.Buttons.Add(Me.btnCerrar)
        Me.TileNavSeleccionDR.Buttons.Add(Me.catBtnSeleccionRed)
        Me.TileNavSeleccionDR.Buttons.Add(Me.NavInicializar)
        Me.TileNavSeleccionDR.Buttons.Add(Me.TileNavMapa)
        Me.TileNavSeleccionDR.Buttons.Add(Me.NavDatos)
        Me.TileNavSeleccionDR.Buttons.Add(Me.TileNavGenerar)
        Me.TileNavSeleccionDR.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavSeleccionDR.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavSeleccionDR.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavSeleccionDR.Location = New System.Drawing.Point(2, 2)
        Me.TileNavSeleccionDR.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavSeleccionDR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavSeleccionDR.Name = "TileNavSeleccionDR"
        Me.TileNavSeleccionDR.Size = New System.Drawing.Size(1038, 40)
        Me.TileNavSeleccionDR.TabIndex = 197
        Me.TileNavSeleccionDR.Text = "TileNavPane1"
        '
        'btnCerrar
        '
        Me.btnCerrar.Caption = "Cerrar"
        Me.btnCerrar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCerrar.ImageOptions.Image = My.Resources.Resources.ic_close_black_18dp
        Me.btnCerrar.Name = "btnCerrar"
        '
        'catBtnSeleccionRed
        '
        Me.catBtnSeleccionRed.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.catBtnSeleccionRed.Caption = "Selección Red"
        Me.catBtnSeleccionRed.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.catBtnSeleccionRed.ImageOptions.Image = My.Resources.Resources.ic_select_all_black_18dp
        Me.catBtnSeleccionRed.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnTileItem})
        Me.catBtnSeleccionRed.Name = "catBtnSeleccionRed"
        Me.catBtnSeleccionRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'btnTileItem
        '
        Me.btnTileItem.Caption = "btnTileItem"
        Me.btnTileItem.Name = "btnTileItem"
        Me.btnTileItem.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.btnTileSubItem})
        Me.btnTileItem.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.Text = "tileItem"
        Me.btnTileItem.Tile.Elements.Add(TileItemElement1)
        Me.btnTileItem.Tile.Name = "TileBarItem1"
        '
        'btnTileSubItem
        '
        Me.btnTileSubItem.Caption = "btnTileSubItem"
        Me.btnTileSubItem.Name = "btnTileSubItem"
        Me.btnTileSubItem.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Text = "tileSubItem"
        Me.btnTileSubItem.Tile.Elements.Add(TileItemElement2)
        Me.btnTileSubItem.Tile.Name = "TileBarItem2"
        '
        'NavInicializar
        '
        Me.NavInicializar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavInicializar.Caption = "Inicializar"
        Me.NavInicializar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavInicializar.ImageOptions.Image = My.Resources.Resources.ic_clear_all_black_18dp
        Me.NavInicializar.Name = "NavInicializar"
        '
        'TileNavMapa
        '
        Me.TileNavMapa.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavMapa.Caption = "Tipo de Mapa"
        Me.TileNavMapa.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavMapa.ImageOptions.Image = My.Resources.Resources.ic_perm_data_setting_black_18dp
        Me.TileNavMapa.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.MapaMatr, Me.MapaCuotas})
        Me.TileNavMapa.Name = "TileNavMapa"
        Me.TileNavMapa.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'MapaMatr
        '
        Me.MapaMatr.Caption = "Matriculaciones"
        Me.MapaMatr.Name = "MapaMatr"
        Me.MapaMatr.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaMatr.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement3.Text = "Matriculaciones"
        Me.MapaMatr.Tile.Elements.Add(TileItemElement3)
        Me.MapaMatr.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Wide
        Me.MapaMatr.Tile.Name = "TileBarItem1"
        '
        'MapaCuotas
        '
        Me.MapaCuotas.Caption = "Cuotas"
        Me.MapaCuotas.Name = "MapaCuotas"
        Me.MapaCuotas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.MapaCuotas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement4.Text = "Cuotas"
        Me.MapaCuotas.Tile.Elements.Add(TileItemElement4)
        Me.MapaCuotas.Tile.Name = "TileBarItem3"
        '
        'NavDatos
        '
        Me.NavDatos.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavDatos.Caption = "Datos"
        Me.NavDatos.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavDatos.ImageOptions.Image = My.Resources.Resources.ic_data_usage_black_18dp
        Me.NavDatos.Name = "NavDatos"
        '
        'TileNavGenerar
        '
        Me.TileNavGenerar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavGenerar.Caption = "Aplicar"
        Me.TileNavGenerar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavGenerar.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        Me.TileNavGenerar.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.DetalleRegiones, Me.DetalleProvincias, Me.DetalleCodPost, Me.Detallezonas, Me.DetalleConcesiones, Me.DetallePDeVenta})
        Me.TileNavGenerar.Name = "TileNavGenerar"
        Me.TileNavGenerar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'DetalleRegiones
        '
        Me.DetalleRegiones.Caption = "Regiones"
        Me.DetalleRegiones.Name = "DetalleRegiones"
        Me.DetalleRegiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DetalleRegiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement5.Text = "Regiones"
        Me.DetalleRegiones.Tile.Elements.Add(TileItemElement5)
        Me.DetalleRegiones.Tile.Name = "TileBarItem1"
        '
        'DetalleProvincias
        '
        Me.DetalleProvincias.Caption = "Provincias"
        Me.DetalleProvincias.Name = "DetalleProvincias"
        Me.DetalleProvincias.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DetalleProvincias.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement6.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement6.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement6.Text = "Provincias"
        Me.DetalleProvincias.Tile.Elements.Add(TileItemElement6)
        Me.DetalleProvincias.Tile.Name = "TileBarItem2"
        '
        'DetalleCodPost
        '
        Me.DetalleCodPost.Caption = "Cod. Postales"
        Me.DetalleCodPost.Name = "DetalleCodPost"
        Me.DetalleCodPost.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DetalleCodPost.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement7.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement7.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement7.Text = "Cod. Postales"
        Me.DetalleCodPost.Tile.Elements.Add(TileItemElement7)
        Me.DetalleCodPost.Tile.Name = "TileBarItem3"
        '
        'Detallezonas
        '
        Me.Detallezonas.Caption = "Zonas"
        Me.Detallezonas.Name = "Detallezonas"
        Me.Detallezonas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.Detallezonas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement8.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement8.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement8.Text = "Zonas"
        Me.Detallezonas.Tile.Elements.Add(TileItemElement8)
        Me.Detallezonas.Tile.Name = "TileBarItem4"
        '
        'DetalleConcesiones
        '
        Me.DetalleConcesiones.Caption = "Concesiones"
        Me.DetalleConcesiones.Name = "DetalleConcesiones"
        Me.DetalleConcesiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DetalleConcesiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement9.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement9.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement9.Text = "Concesiones"
        Me.DetalleConcesiones.Tile.Elements.Add(TileItemElement9)
        Me.DetalleConcesiones.Tile.Name = "TileBarItem5"
        '
        'DetallePDeVenta
        '
        Me.DetallePDeVenta.Caption = "Ptos. de Venta"
        Me.DetallePDeVenta.Name = "DetallePDeVenta"
        Me.DetallePDeVenta.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DetallePDeVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement10.ImageOptions.Image = My.Resources.Resources.ic_layers_black_24dp
        TileItemElement10.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
        TileItemElement10.Text = "Ptos. de Venta"
        Me.DetallePDeVenta.Tile.Elements.Add(TileItemElement10)
        Me.DetallePDeVenta.Tile.Name = "TileBarItem1"
        '
        'UC_SeleccionDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlSeleccion)
        Me.Name = "UC_SeleccionDR"
        Me.Size = New System.Drawing.Size(1042, 504)
        CType(Me.pnlSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeleccion.ResumeLayout(False)
        Me.pnlSeleccion.PerformLayout()
        CType(Me.pcDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcDatos.ResumeLayout(False)
        CType(Me.Dev_LstAñoHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstMesHasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstAñoDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstMesDesde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabControl.ResumeLayout(False)
        Me.Dev_TabProducto.ResumeLayout(False)
        CType(Me.GrpPMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPMA.ResumeLayout(False)
        CType(Me.Dev_LstPMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpBatalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBatalla.ResumeLayout(False)
        CType(Me.Dev_LstBatalla, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpVersion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpVersion.ResumeLayout(False)
        CType(Me.Dev_LstVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPromocion.ResumeLayout(False)
        CType(Me.Dev_LstPromocion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPrecio.ResumeLayout(False)
        CType(Me.Dev_LstPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPeso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPeso.ResumeLayout(False)
        CType(Me.Dev_LstPeso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCambio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCambio.ResumeLayout(False)
        CType(Me.Dev_LstCambio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpNumCil.ResumeLayout(False)
        CType(Me.Dev_LstNumCil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCV.ResumeLayout(False)
        CType(Me.Dev_LstCV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCC.ResumeLayout(False)
        CType(Me.Dev_LstCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpFuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFuel.ResumeLayout(False)
        CType(Me.Dev_LstFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTraccion.ResumeLayout(False)
        CType(Me.Dev_LstTraccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpNPtas.ResumeLayout(False)
        CType(Me.Dev_LstNPtas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpBodytype, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBodytype.ResumeLayout(False)
        CType(Me.Dev_LstBodyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpModelYear.ResumeLayout(False)
        CType(Me.Dev_LstModelYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpEmisiones.ResumeLayout(False)
        CType(Me.Dev_LstEmisiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAcabados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAcabados.ResumeLayout(False)
        CType(Me.Dev_LstAcabados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSerieAño, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSerieAño.ResumeLayout(False)
        CType(Me.Dev_LstSerieAño, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSerieMes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSerieMes.ResumeLayout(False)
        CType(Me.Dev_LstSerieMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpModelo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpModelo.ResumeLayout(False)
        CType(Me.Dev_LstModelo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSegCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSegCC.ResumeLayout(False)
        CType(Me.Dev_LstSegCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMarca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMarca.ResumeLayout(False)
        CType(Me.Dev_LstMarca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMercado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMercado.ResumeLayout(False)
        CType(Me.Dev_LstMercado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSubSegmento.ResumeLayout(False)
        CType(Me.Dev_LstSubSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpLicencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpLicencias.ResumeLayout(False)
        CType(Me.Dev_LstLicencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSegmento.ResumeLayout(False)
        CType(Me.Dev_LstSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabTerritorio.ResumeLayout(False)
        Me.Dev_TabTerritorio.PerformLayout()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAM.ResumeLayout(False)
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConcesiones.ResumeLayout(False)
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPtosVenta.ResumeLayout(False)
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_txtFiltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCP.ResumeLayout(False)
        CType(Me.Dev_LstCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMunicipio.ResumeLayout(False)
        CType(Me.Dev_LstMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpProvincia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProvincia.ResumeLayout(False)
        CType(Me.Dev_LstProvincia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpZonas.ResumeLayout(False)
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRegiones.ResumeLayout(False)
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabCanales.ResumeLayout(False)
        CType(Me.GrpServicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpServicio.ResumeLayout(False)
        CType(Me.Dev_LstServicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpActividad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpActividad.ResumeLayout(False)
        CType(Me.Dev_LstActividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpTipoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTipoMatricula.ResumeLayout(False)
        CType(Me.Dev_LstTipoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpSubCanales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSubCanales.ResumeLayout(False)
        CType(Me.Dev_LstSubCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpCanales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCanales.ResumeLayout(False)
        CType(Me.Dev_LstCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpRenting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRenting.ResumeLayout(False)
        CType(Me.Dev_LstRenting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavSeleccionDR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
