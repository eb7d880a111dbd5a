Partial Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeleccionRedSimulacion))
        Dim TileItemElement33 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.cmbRedes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.labelRedActual = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_TabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabDashboard = New DevExpress.XtraTab.XtraTabPage()
        Me.wbDashboardZENTEMEX = New System.Windows.Forms.WebBrowser()
        Me.Dev_TabTerritorio = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstConcesiones = New DevExpress.XtraEditors.ListBoxControl()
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
        Me.grpPtosVenta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPtosVenta = New DevExpress.XtraEditors.ListBoxControl()
        Me.cmbRedesNum = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.labelDistancia = New DevExpress.XtraEditors.LabelControl()
        Me.txtDistancia = New DevExpress.XtraEditors.TextEdit()
        Me.labelDistanciaExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.labelUmbral = New DevExpress.XtraEditors.LabelControl()
        Me.txtUmbralVentas = New DevExpress.XtraEditors.TextEdit()
        Me.labelUmbralExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.labelEficiencia = New DevExpress.XtraEditors.LabelControl()
        Me.labelEficienciaExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.txtEficiencia = New DevExpress.XtraEditors.TextEdit()
        Me.groupParametros = New DevExpress.XtraEditors.GroupControl()
        Me.chkPermitirInvasionesConcesiones = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPermitirInvasiones = New DevExpress.XtraEditors.CheckEdit()
        Me.groupVariacion = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.labelMarketShareActual = New DevExpress.XtraEditors.LabelControl()
        Me.labelVentasMercadoActual = New DevExpress.XtraEditors.LabelControl()
        Me.labelVolumenMercadoActual = New DevExpress.XtraEditors.LabelControl()
        Me.labelVentasMarcaExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.txtVentasMercado = New DevExpress.XtraEditors.TextEdit()
        Me.chkVentasMarca = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMarketShareExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.txtMarketShare = New DevExpress.XtraEditors.TextEdit()
        Me.chkMarketShare = New DevExpress.XtraEditors.CheckEdit()
        Me.labelVariacionVolumenExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.txtVolumenMercado = New DevExpress.XtraEditors.TextEdit()
        Me.chkVolumenMercado = New DevExpress.XtraEditors.CheckEdit()
        Me.labelPorcentajeVolumenExplicacion = New DevExpress.XtraEditors.LabelControl()
        Me.txtPorcentajeVolumenMercado = New DevExpress.XtraEditors.TextEdit()
        Me.chkPorcentajeVolumen = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbRedesNumSim = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.labelRedSimulacion = New DevExpress.XtraEditors.LabelControl()
        Me.cmbRedesSim = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnAdminRed = New DevExpress.XtraEditors.SimpleButton()
        Me.rgOperacion = New DevExpress.XtraEditors.RadioGroup()
        Me.chkMSNSAgentes = New DevExpress.XtraEditors.CheckEdit()
        Me.lblCanalCalculo = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCanalCalculo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.dateFrom = New DevExpress.XtraEditors.TimeEdit()
        Me.dateTo = New DevExpress.XtraEditors.TimeEdit()
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.NavInforme = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavSimulacion = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavComparacion = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavGenerar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavCategory3 = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.Logo = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.labelMetodo = New DevExpress.XtraEditors.LabelControl()
        Me.metodoSwitch = New DevExpress.XtraEditors.ToggleSwitch()
        CType(Me.cmbRedes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabControl.SuspendLayout()
        Me.Dev_TabDashboard.SuspendLayout()
        Me.Dev_TabTerritorio.SuspendLayout()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConcesiones.SuspendLayout()
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPtosVenta.SuspendLayout()
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRedesNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDistancia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUmbralVentas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEficiencia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupParametros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupParametros.SuspendLayout()
        CType(Me.chkPermitirInvasionesConcesiones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPermitirInvasiones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupVariacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupVariacion.SuspendLayout()
        CType(Me.txtVentasMercado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVentasMarca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarketShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMarketShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPorcentajeVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPorcentajeVolumen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRedesNumSim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRedesSim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgOperacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMSNSAgentes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCanalCalculo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.metodoSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbRedes
        '
        Me.cmbRedes.Location = New System.Drawing.Point(326, 75)
        Me.cmbRedes.Name = "cmbRedes"
        Me.cmbRedes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRedes.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.cmbRedes.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbRedes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRedes.Size = New System.Drawing.Size(297, 20)
        Me.cmbRedes.TabIndex = 0
        '
        'labelRedActual
        '
        Me.labelRedActual.Location = New System.Drawing.Point(327, 60)
        Me.labelRedActual.Name = "labelRedActual"
        Me.labelRedActual.Size = New System.Drawing.Size(52, 13)
        Me.labelRedActual.TabIndex = 1
        Me.labelRedActual.Text = "Red Actual"
        '
        'Dev_TabControl
        '
        Me.Dev_TabControl.Location = New System.Drawing.Point(8, 152)
        Me.Dev_TabControl.Name = "Dev_TabControl"
        Me.Dev_TabControl.SelectedTabPage = Me.Dev_TabDashboard
        Me.Dev_TabControl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.Dev_TabControl.Size = New System.Drawing.Size(937, 580)
        Me.Dev_TabControl.TabIndex = 186
        Me.Dev_TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabDashboard, Me.Dev_TabTerritorio})
        '
        'Dev_TabDashboard
        '
        Me.Dev_TabDashboard.Controls.Add(Me.wbDashboardZENTEMEX)
        Me.Dev_TabDashboard.Name = "Dev_TabDashboard"
        Me.Dev_TabDashboard.PageEnabled = False
        Me.Dev_TabDashboard.PageVisible = False
        Me.Dev_TabDashboard.Size = New System.Drawing.Size(935, 555)
        Me.Dev_TabDashboard.Text = "Dashboard"
        '
        'wbDashboardZENTEMEX
        '
        Me.wbDashboardZENTEMEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbDashboardZENTEMEX.IsWebBrowserContextMenuEnabled = False
        Me.wbDashboardZENTEMEX.Location = New System.Drawing.Point(0, 0)
        Me.wbDashboardZENTEMEX.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbDashboardZENTEMEX.Name = "wbDashboardZENTEMEX"
        Me.wbDashboardZENTEMEX.ScrollBarsEnabled = False
        Me.wbDashboardZENTEMEX.Size = New System.Drawing.Size(935, 555)
        Me.wbDashboardZENTEMEX.TabIndex = 0
        Me.wbDashboardZENTEMEX.Url = New System.Uri("http://intranet.example/simmixApi/DesarrolloRed/DesarrolloRed", System.UriKind.Absolute)
        '
        'Dev_TabTerritorio
        '
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpConcesiones)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_txtFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.Dev_lblFiltro)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpCP)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpMunicipio)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpProvincia)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpZonas)
        Me.Dev_TabTerritorio.Controls.Add(Me.GrpRegiones)
        Me.Dev_TabTerritorio.Controls.Add(Me.grpPtosVenta)
        Me.Dev_TabTerritorio.Name = "Dev_TabTerritorio"
        Me.Dev_TabTerritorio.Size = New System.Drawing.Size(935, 555)
        Me.Dev_TabTerritorio.Text = "Selección de Territorio"
        '
        'GrpConcesiones
        '
        Me.GrpConcesiones.Controls.Add(Me.Dev_LstConcesiones)
        Me.GrpConcesiones.Location = New System.Drawing.Point(323, 8)
        Me.GrpConcesiones.Name = "GrpConcesiones"
        Me.GrpConcesiones.Size = New System.Drawing.Size(205, 341)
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
        Me.Dev_LstConcesiones.Size = New System.Drawing.Size(201, 318)
        Me.Dev_LstConcesiones.TabIndex = 0
        '
        'Dev_txtFiltro
        '
        Me.Dev_txtFiltro.Location = New System.Drawing.Point(755, 327)
        Me.Dev_txtFiltro.Name = "Dev_txtFiltro"
        Me.Dev_txtFiltro.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtFiltro.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtFiltro.Size = New System.Drawing.Size(99, 20)
        Me.Dev_txtFiltro.TabIndex = 18
        '
        'Dev_lblFiltro
        '
        Me.Dev_lblFiltro.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblFiltro.Appearance.Options.UseFont = True
        Me.Dev_lblFiltro.Location = New System.Drawing.Point(688, 330)
        Me.Dev_lblFiltro.Name = "Dev_lblFiltro"
        Me.Dev_lblFiltro.Size = New System.Drawing.Size(59, 13)
        Me.Dev_lblFiltro.TabIndex = 17
        Me.Dev_lblFiltro.Text = "Filtrar por:"
        '
        'GrpCP
        '
        Me.GrpCP.Controls.Add(Me.Dev_LstCP)
        Me.GrpCP.Location = New System.Drawing.Point(862, 8)
        Me.GrpCP.Name = "GrpCP"
        Me.GrpCP.Size = New System.Drawing.Size(56, 265)
        Me.GrpCP.TabIndex = 14
        Me.GrpCP.Text = "Cp."
        '
        'Dev_LstCP
        '
        Me.Dev_LstCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCP.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCP.Name = "Dev_LstCP"
        Me.Dev_LstCP.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstCP.Size = New System.Drawing.Size(52, 242)
        Me.Dev_LstCP.TabIndex = 0
        '
        'GrpMunicipio
        '
        Me.GrpMunicipio.Controls.Add(Me.Dev_LstMunicipio)
        Me.GrpMunicipio.Location = New System.Drawing.Point(688, 8)
        Me.GrpMunicipio.Name = "GrpMunicipio"
        Me.GrpMunicipio.Size = New System.Drawing.Size(168, 313)
        Me.GrpMunicipio.TabIndex = 16
        Me.GrpMunicipio.Text = "Municipio"
        '
        'Dev_LstMunicipio
        '
        Me.Dev_LstMunicipio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstMunicipio.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstMunicipio.Name = "Dev_LstMunicipio"
        Me.Dev_LstMunicipio.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstMunicipio.Size = New System.Drawing.Size(164, 290)
        Me.Dev_LstMunicipio.TabIndex = 0
        '
        'GrpProvincia
        '
        Me.GrpProvincia.Controls.Add(Me.Dev_LstProvincia)
        Me.GrpProvincia.Location = New System.Drawing.Point(534, 8)
        Me.GrpProvincia.Name = "GrpProvincia"
        Me.GrpProvincia.Size = New System.Drawing.Size(148, 341)
        Me.GrpProvincia.TabIndex = 15
        Me.GrpProvincia.Text = "Provincia"
        '
        'Dev_LstProvincia
        '
        Me.Dev_LstProvincia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstProvincia.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstProvincia.Name = "Dev_LstProvincia"
        Me.Dev_LstProvincia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstProvincia.Size = New System.Drawing.Size(144, 318)
        Me.Dev_LstProvincia.TabIndex = 0
        '
        'GrpZonas
        '
        Me.GrpZonas.Controls.Add(Me.Dev_LstZonas)
        Me.GrpZonas.Location = New System.Drawing.Point(170, 8)
        Me.GrpZonas.Name = "GrpZonas"
        Me.GrpZonas.Size = New System.Drawing.Size(149, 341)
        Me.GrpZonas.TabIndex = 13
        Me.GrpZonas.Text = "Zonas"
        '
        'Dev_LstZonas
        '
        Me.Dev_LstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstZonas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstZonas.Name = "Dev_LstZonas"
        Me.Dev_LstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstZonas.Size = New System.Drawing.Size(145, 318)
        Me.Dev_LstZonas.TabIndex = 0
        '
        'GrpRegiones
        '
        Me.GrpRegiones.Controls.Add(Me.Dev_LstRegiones)
        Me.GrpRegiones.Location = New System.Drawing.Point(11, 8)
        Me.GrpRegiones.Name = "GrpRegiones"
        Me.GrpRegiones.Size = New System.Drawing.Size(153, 341)
        Me.GrpRegiones.TabIndex = 11
        Me.GrpRegiones.Text = "Regiones"
        '
        'Dev_LstRegiones
        '
        Me.Dev_LstRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRegiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstRegiones.Name = "Dev_LstRegiones"
        Me.Dev_LstRegiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRegiones.Size = New System.Drawing.Size(149, 318)
        Me.Dev_LstRegiones.TabIndex = 0
        '
        'grpPtosVenta
        '
        Me.grpPtosVenta.Controls.Add(Me.Dev_LstPtosVenta)
        Me.grpPtosVenta.Enabled = False
        Me.grpPtosVenta.Location = New System.Drawing.Point(326, 172)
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
        'cmbRedesNum
        '
        Me.cmbRedesNum.Location = New System.Drawing.Point(67, 5)
        Me.cmbRedesNum.Name = "cmbRedesNum"
        Me.cmbRedesNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRedesNum.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.cmbRedesNum.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbRedesNum.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRedesNum.Size = New System.Drawing.Size(57, 20)
        Me.cmbRedesNum.TabIndex = 187
        Me.cmbRedesNum.Visible = False
        '
        'labelDistancia
        '
        Me.labelDistancia.Location = New System.Drawing.Point(18, 31)
        Me.labelDistancia.Name = "labelDistancia"
        Me.labelDistancia.Size = New System.Drawing.Size(172, 13)
        Me.labelDistancia.TabIndex = 189
        Me.labelDistancia.Text = "Distancia máxima a Punto de Venta:"
        '
        'txtDistancia
        '
        Me.txtDistancia.EditValue = "35"
        Me.txtDistancia.Location = New System.Drawing.Point(196, 28)
        Me.txtDistancia.Name = "txtDistancia"
        Me.txtDistancia.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDistancia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDistancia.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtDistancia.Properties.MaxLength = 2
        Me.txtDistancia.Size = New System.Drawing.Size(47, 20)
        Me.txtDistancia.TabIndex = 190
        '
        'labelDistanciaExplicacion
        '
        Me.labelDistanciaExplicacion.Location = New System.Drawing.Point(248, 31)
        Me.labelDistanciaExplicacion.Name = "labelDistanciaExplicacion"
        Me.labelDistanciaExplicacion.Size = New System.Drawing.Size(86, 13)
        Me.labelDistanciaExplicacion.TabIndex = 191
        Me.labelDistanciaExplicacion.Text = "minutos (20 - 60)."
        '
        'labelUmbral
        '
        Me.labelUmbral.Location = New System.Drawing.Point(102, 59)
        Me.labelUmbral.Name = "labelUmbral"
        Me.labelUmbral.Size = New System.Drawing.Size(88, 13)
        Me.labelUmbral.TabIndex = 192
        Me.labelUmbral.Text = "Umbral de Ventas:"
        '
        'txtUmbralVentas
        '
        Me.txtUmbralVentas.EditValue = "50"
        Me.txtUmbralVentas.Location = New System.Drawing.Point(196, 54)
        Me.txtUmbralVentas.Name = "txtUmbralVentas"
        Me.txtUmbralVentas.Properties.Appearance.Options.UseTextOptions = True
        Me.txtUmbralVentas.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtUmbralVentas.Properties.MaxLength = 3
        Me.txtUmbralVentas.Size = New System.Drawing.Size(47, 20)
        Me.txtUmbralVentas.TabIndex = 193
        '
        'labelUmbralExplicacion
        '
        Me.labelUmbralExplicacion.Location = New System.Drawing.Point(248, 57)
        Me.labelUmbralExplicacion.Name = "labelUmbralExplicacion"
        Me.labelUmbralExplicacion.Size = New System.Drawing.Size(86, 13)
        Me.labelUmbralExplicacion.TabIndex = 194
        Me.labelUmbralExplicacion.Text = "unidades ( >=0 )."
        '
        'labelEficiencia
        '
        Me.labelEficiencia.Appearance.Options.UseTextOptions = True
        Me.labelEficiencia.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.labelEficiencia.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.labelEficiencia.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.labelEficiencia.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Vertical
        Me.labelEficiencia.LineVisible = True
        Me.labelEficiencia.Location = New System.Drawing.Point(18, 80)
        Me.labelEficiencia.Name = "labelEficiencia"
        Me.labelEficiencia.Size = New System.Drawing.Size(173, 43)
        Me.labelEficiencia.TabIndex = 195
        Me.labelEficiencia.Text = "Porcentaje de Eficiencia exigible a todos los Puntos de Venta según el comportami" &
    "ento actual de la red:"
        '
        'labelEficienciaExplicacion
        '
        Me.labelEficienciaExplicacion.Location = New System.Drawing.Point(248, 106)
        Me.labelEficienciaExplicacion.Name = "labelEficienciaExplicacion"
        Me.labelEficienciaExplicacion.Size = New System.Drawing.Size(88, 13)
        Me.labelEficienciaExplicacion.TabIndex = 197
        Me.labelEficienciaExplicacion.Text = "% (60% - 100%)."
        '
        'txtEficiencia
        '
        Me.txtEficiencia.EditValue = "80"
        Me.txtEficiencia.Location = New System.Drawing.Point(196, 103)
        Me.txtEficiencia.Name = "txtEficiencia"
        Me.txtEficiencia.Properties.Appearance.Options.UseTextOptions = True
        Me.txtEficiencia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtEficiencia.Properties.MaxLength = 3
        Me.txtEficiencia.Size = New System.Drawing.Size(47, 20)
        Me.txtEficiencia.TabIndex = 196
        '
        'groupParametros
        '
        Me.groupParametros.AppearanceCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.groupParametros.AppearanceCaption.Options.UseFont = True
        Me.groupParametros.AppearanceCaption.Options.UseTextOptions = True
        Me.groupParametros.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.groupParametros.CaptionLocation = DevExpress.Utils.Locations.Right
        Me.groupParametros.Controls.Add(Me.chkPermitirInvasionesConcesiones)
        Me.groupParametros.Controls.Add(Me.chkPermitirInvasiones)
        Me.groupParametros.Controls.Add(Me.labelEficiencia)
        Me.groupParametros.Controls.Add(Me.labelEficienciaExplicacion)
        Me.groupParametros.Controls.Add(Me.labelDistancia)
        Me.groupParametros.Controls.Add(Me.txtEficiencia)
        Me.groupParametros.Controls.Add(Me.txtDistancia)
        Me.groupParametros.Controls.Add(Me.labelDistanciaExplicacion)
        Me.groupParametros.Controls.Add(Me.labelUmbralExplicacion)
        Me.groupParametros.Controls.Add(Me.labelUmbral)
        Me.groupParametros.Controls.Add(Me.txtUmbralVentas)
        Me.groupParametros.Location = New System.Drawing.Point(20, 533)
        Me.groupParametros.Name = "groupParametros"
        Me.groupParametros.Size = New System.Drawing.Size(381, 185)
        Me.groupParametros.TabIndex = 198
        Me.groupParametros.Text = "Parámetros de la Simulación"
        Me.groupParametros.Visible = False
        '
        'chkPermitirInvasionesConcesiones
        '
        Me.chkPermitirInvasionesConcesiones.Location = New System.Drawing.Point(18, 161)
        Me.chkPermitirInvasionesConcesiones.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkPermitirInvasionesConcesiones.Name = "chkPermitirInvasionesConcesiones"
        Me.chkPermitirInvasionesConcesiones.Properties.Caption = "Invasiones entre Concesiones."
        Me.chkPermitirInvasionesConcesiones.Size = New System.Drawing.Size(326, 19)
        Me.chkPermitirInvasionesConcesiones.TabIndex = 215
        '
        'chkPermitirInvasiones
        '
        Me.chkPermitirInvasiones.Location = New System.Drawing.Point(18, 136)
        Me.chkPermitirInvasiones.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkPermitirInvasiones.Name = "chkPermitirInvasiones"
        Me.chkPermitirInvasiones.Properties.Caption = "Invasiones dentro de la Distancia máxima a PV en la simulación."
        Me.chkPermitirInvasiones.Size = New System.Drawing.Size(326, 19)
        Me.chkPermitirInvasiones.TabIndex = 214
        '
        'groupVariacion
        '
        Me.groupVariacion.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.groupVariacion.AppearanceCaption.Options.UseFont = True
        Me.groupVariacion.AppearanceCaption.Options.UseTextOptions = True
        Me.groupVariacion.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.groupVariacion.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.groupVariacion.CaptionLocation = DevExpress.Utils.Locations.Right
        Me.groupVariacion.Controls.Add(Me.LabelControl2)
        Me.groupVariacion.Controls.Add(Me.labelMarketShareActual)
        Me.groupVariacion.Controls.Add(Me.labelVentasMercadoActual)
        Me.groupVariacion.Controls.Add(Me.labelVolumenMercadoActual)
        Me.groupVariacion.Controls.Add(Me.labelVentasMarcaExplicacion)
        Me.groupVariacion.Controls.Add(Me.txtVentasMercado)
        Me.groupVariacion.Controls.Add(Me.chkVentasMarca)
        Me.groupVariacion.Controls.Add(Me.chkMarketShareExplicacion)
        Me.groupVariacion.Controls.Add(Me.txtMarketShare)
        Me.groupVariacion.Controls.Add(Me.chkMarketShare)
        Me.groupVariacion.Controls.Add(Me.labelVariacionVolumenExplicacion)
        Me.groupVariacion.Controls.Add(Me.txtVolumenMercado)
        Me.groupVariacion.Controls.Add(Me.chkVolumenMercado)
        Me.groupVariacion.Controls.Add(Me.labelPorcentajeVolumenExplicacion)
        Me.groupVariacion.Controls.Add(Me.txtPorcentajeVolumenMercado)
        Me.groupVariacion.Controls.Add(Me.chkPorcentajeVolumen)
        Me.groupVariacion.Location = New System.Drawing.Point(415, 533)
        Me.groupVariacion.Name = "groupVariacion"
        Me.groupVariacion.Size = New System.Drawing.Size(512, 185)
        Me.groupVariacion.TabIndex = 198
        Me.groupVariacion.Text = "Mercado Depurado"
        Me.groupVariacion.Visible = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(177, 167)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(164, 13)
        Me.LabelControl2.TabIndex = 213
        Me.LabelControl2.Text = "(Valores actuales según selección)"
        '
        'labelMarketShareActual
        '
        Me.labelMarketShareActual.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelMarketShareActual.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.labelMarketShareActual.Appearance.Options.UseFont = True
        Me.labelMarketShareActual.Appearance.Options.UseForeColor = True
        Me.labelMarketShareActual.Location = New System.Drawing.Point(243, 107)
        Me.labelMarketShareActual.Name = "labelMarketShareActual"
        Me.labelMarketShareActual.Size = New System.Drawing.Size(0, 13)
        Me.labelMarketShareActual.TabIndex = 212
        '
        'labelVentasMercadoActual
        '
        Me.labelVentasMercadoActual.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelVentasMercadoActual.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.labelVentasMercadoActual.Appearance.Options.UseFont = True
        Me.labelVentasMercadoActual.Appearance.Options.UseForeColor = True
        Me.labelVentasMercadoActual.Location = New System.Drawing.Point(159, 134)
        Me.labelVentasMercadoActual.Name = "labelVentasMercadoActual"
        Me.labelVentasMercadoActual.Size = New System.Drawing.Size(0, 13)
        Me.labelVentasMercadoActual.TabIndex = 211
        '
        'labelVolumenMercadoActual
        '
        Me.labelVolumenMercadoActual.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.labelVolumenMercadoActual.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelVolumenMercadoActual.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.labelVolumenMercadoActual.Appearance.Options.UseFont = True
        Me.labelVolumenMercadoActual.Appearance.Options.UseForeColor = True
        Me.labelVolumenMercadoActual.Appearance.Options.UseTextOptions = True
        Me.labelVolumenMercadoActual.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.labelVolumenMercadoActual.Location = New System.Drawing.Point(249, 68)
        Me.labelVolumenMercadoActual.Name = "labelVolumenMercadoActual"
        Me.labelVolumenMercadoActual.Size = New System.Drawing.Size(0, 13)
        Me.labelVolumenMercadoActual.TabIndex = 209
        '
        'labelVentasMarcaExplicacion
        '
        Me.labelVentasMarcaExplicacion.Location = New System.Drawing.Point(416, 134)
        Me.labelVentasMarcaExplicacion.Name = "labelVentasMarcaExplicacion"
        Me.labelVentasMarcaExplicacion.Size = New System.Drawing.Size(88, 13)
        Me.labelVentasMarcaExplicacion.TabIndex = 208
        Me.labelVentasMarcaExplicacion.Text = "unidades (0 - 1M)."
        '
        'txtVentasMercado
        '
        Me.txtVentasMercado.EditValue = 0
        Me.txtVentasMercado.Location = New System.Drawing.Point(327, 131)
        Me.txtVentasMercado.Name = "txtVentasMercado"
        Me.txtVentasMercado.Properties.Appearance.Options.UseTextOptions = True
        Me.txtVentasMercado.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtVentasMercado.Properties.DisplayFormat.FormatString = "n0"
        Me.txtVentasMercado.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtVentasMercado.Properties.EditFormat.FormatString = "n0"
        Me.txtVentasMercado.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtVentasMercado.Properties.Mask.EditMask = "n0"
        Me.txtVentasMercado.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtVentasMercado.Properties.MaxLength = 9
        Me.txtVentasMercado.Size = New System.Drawing.Size(83, 20)
        Me.txtVentasMercado.TabIndex = 207
        '
        'chkVentasMarca
        '
        Me.chkVentasMarca.EditValue = True
        Me.chkVentasMarca.Location = New System.Drawing.Point(12, 131)
        Me.chkVentasMarca.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkVentasMarca.Name = "chkVentasMarca"
        Me.chkVentasMarca.Properties.Caption = "Ventas Mercado Neto:"
        Me.chkVentasMarca.Size = New System.Drawing.Size(134, 19)
        Me.chkVentasMarca.TabIndex = 206
        '
        'chkMarketShareExplicacion
        '
        Me.chkMarketShareExplicacion.Location = New System.Drawing.Point(416, 106)
        Me.chkMarketShareExplicacion.Name = "chkMarketShareExplicacion"
        Me.chkMarketShareExplicacion.Size = New System.Drawing.Size(91, 13)
        Me.chkMarketShareExplicacion.TabIndex = 205
        Me.chkMarketShareExplicacion.Text = "% (-30%; +30%)."
        '
        'txtMarketShare
        '
        Me.txtMarketShare.EditValue = "0"
        Me.txtMarketShare.Enabled = False
        Me.txtMarketShare.Location = New System.Drawing.Point(327, 103)
        Me.txtMarketShare.Name = "txtMarketShare"
        Me.txtMarketShare.Properties.Appearance.Options.UseTextOptions = True
        Me.txtMarketShare.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtMarketShare.Properties.MaxLength = 7
        Me.txtMarketShare.Size = New System.Drawing.Size(83, 20)
        Me.txtMarketShare.TabIndex = 204
        '
        'chkMarketShare
        '
        Me.chkMarketShare.Location = New System.Drawing.Point(12, 104)
        Me.chkMarketShare.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkMarketShare.Name = "chkMarketShare"
        Me.chkMarketShare.Properties.Caption = "Market Share objetivo en Mercado Neto:"
        Me.chkMarketShare.Size = New System.Drawing.Size(278, 19)
        Me.chkMarketShare.TabIndex = 203
        '
        'labelVariacionVolumenExplicacion
        '
        Me.labelVariacionVolumenExplicacion.Location = New System.Drawing.Point(416, 67)
        Me.labelVariacionVolumenExplicacion.Name = "labelVariacionVolumenExplicacion"
        Me.labelVariacionVolumenExplicacion.Size = New System.Drawing.Size(88, 13)
        Me.labelVariacionVolumenExplicacion.TabIndex = 202
        Me.labelVariacionVolumenExplicacion.Text = "unidades (0 - 3M)."
        '
        'txtVolumenMercado
        '
        Me.txtVolumenMercado.EditValue = "0"
        Me.txtVolumenMercado.Location = New System.Drawing.Point(327, 64)
        Me.txtVolumenMercado.Name = "txtVolumenMercado"
        Me.txtVolumenMercado.Properties.Appearance.Options.UseTextOptions = True
        Me.txtVolumenMercado.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtVolumenMercado.Properties.DisplayFormat.FormatString = "n0"
        Me.txtVolumenMercado.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtVolumenMercado.Properties.EditFormat.FormatString = "n0"
        Me.txtVolumenMercado.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtVolumenMercado.Properties.Mask.EditMask = "n0"
        Me.txtVolumenMercado.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtVolumenMercado.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtVolumenMercado.Properties.MaxLength = 9
        Me.txtVolumenMercado.Size = New System.Drawing.Size(83, 20)
        Me.txtVolumenMercado.TabIndex = 201
        '
        'chkVolumenMercado
        '
        Me.chkVolumenMercado.EditValue = True
        Me.chkVolumenMercado.Location = New System.Drawing.Point(12, 64)
        Me.chkVolumenMercado.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkVolumenMercado.Name = "chkVolumenMercado"
        Me.chkVolumenMercado.Properties.Caption = "Volumen de Mercado Total Neto:"
        Me.chkVolumenMercado.Size = New System.Drawing.Size(178, 19)
        Me.chkVolumenMercado.TabIndex = 200
        '
        'labelPorcentajeVolumenExplicacion
        '
        Me.labelPorcentajeVolumenExplicacion.Location = New System.Drawing.Point(416, 39)
        Me.labelPorcentajeVolumenExplicacion.Name = "labelPorcentajeVolumenExplicacion"
        Me.labelPorcentajeVolumenExplicacion.Size = New System.Drawing.Size(91, 13)
        Me.labelPorcentajeVolumenExplicacion.TabIndex = 199
        Me.labelPorcentajeVolumenExplicacion.Text = "% (-30%; +30%)."
        '
        'txtPorcentajeVolumenMercado
        '
        Me.txtPorcentajeVolumenMercado.EditValue = 0.0R
        Me.txtPorcentajeVolumenMercado.Enabled = False
        Me.txtPorcentajeVolumenMercado.Location = New System.Drawing.Point(327, 36)
        Me.txtPorcentajeVolumenMercado.Name = "txtPorcentajeVolumenMercado"
        Me.txtPorcentajeVolumenMercado.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPorcentajeVolumenMercado.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtPorcentajeVolumenMercado.Properties.MaxLength = 7
        Me.txtPorcentajeVolumenMercado.Size = New System.Drawing.Size(83, 20)
        Me.txtPorcentajeVolumenMercado.TabIndex = 198
        '
        'chkPorcentajeVolumen
        '
        Me.chkPorcentajeVolumen.Location = New System.Drawing.Point(12, 37)
        Me.chkPorcentajeVolumen.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkPorcentajeVolumen.Name = "chkPorcentajeVolumen"
        Me.chkPorcentajeVolumen.Properties.Caption = "Porcentaje de Variación en Volumen de Mercado Neto:"
        Me.chkPorcentajeVolumen.Size = New System.Drawing.Size(278, 19)
        Me.chkPorcentajeVolumen.TabIndex = 0
        '
        'cmbRedesNumSim
        '
        Me.cmbRedesNumSim.Location = New System.Drawing.Point(130, 5)
        Me.cmbRedesNumSim.Name = "cmbRedesNumSim"
        Me.cmbRedesNumSim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRedesNumSim.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.cmbRedesNumSim.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbRedesNumSim.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRedesNumSim.Size = New System.Drawing.Size(57, 20)
        Me.cmbRedesNumSim.TabIndex = 201
        Me.cmbRedesNumSim.Visible = False
        '
        'labelRedSimulacion
        '
        Me.labelRedSimulacion.Location = New System.Drawing.Point(327, 101)
        Me.labelRedSimulacion.Name = "labelRedSimulacion"
        Me.labelRedSimulacion.Size = New System.Drawing.Size(71, 13)
        Me.labelRedSimulacion.TabIndex = 200
        Me.labelRedSimulacion.Text = "Red Simulación"
        Me.labelRedSimulacion.Visible = False
        '
        'cmbRedesSim
        '
        Me.cmbRedesSim.Location = New System.Drawing.Point(327, 117)
        Me.cmbRedesSim.Name = "cmbRedesSim"
        Me.cmbRedesSim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRedesSim.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.cmbRedesSim.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbRedesSim.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRedesSim.Size = New System.Drawing.Size(202, 20)
        Me.cmbRedesSim.TabIndex = 199
        Me.cmbRedesSim.Visible = False
        '
        'btnAdminRed
        '
        Me.btnAdminRed.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnAdminRed.Appearance.Options.UseFont = True
        Me.btnAdminRed.Appearance.Options.UseTextOptions = True
        Me.btnAdminRed.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnAdminRed.Location = New System.Drawing.Point(354, 140)
        Me.btnAdminRed.Name = "btnAdminRed"
        Me.btnAdminRed.Size = New System.Drawing.Size(141, 23)
        Me.btnAdminRed.TabIndex = 203
        Me.btnAdminRed.Text = "Administrar Red"
        Me.btnAdminRed.Visible = False
        '
        'rgOperacion
        '
        Me.rgOperacion.EditValue = "Informe"
        Me.rgOperacion.Location = New System.Drawing.Point(192, 5)
        Me.rgOperacion.Name = "rgOperacion"
        Me.rgOperacion.Properties.Columns = 3
        Me.rgOperacion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Informe", "Informe", True, "Informe"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Simulación", "Simulación", True, "Simulación"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Comparación", "Comparación", True, "Comparación")})
        Me.rgOperacion.Size = New System.Drawing.Size(207, 20)
        Me.rgOperacion.TabIndex = 204
        Me.rgOperacion.Visible = False
        '
        'chkMSNSAgentes
        '
        Me.chkMSNSAgentes.Location = New System.Drawing.Point(5, 118)
        Me.chkMSNSAgentes.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.chkMSNSAgentes.Name = "chkMSNSAgentes"
        Me.chkMSNSAgentes.Properties.Caption = "Cálculo MS/NS con Agentes"
        Me.chkMSNSAgentes.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkMSNSAgentes.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkMSNSAgentes.Size = New System.Drawing.Size(156, 20)
        Me.chkMSNSAgentes.TabIndex = 205
        '
        'lblCanalCalculo
        '
        Me.lblCanalCalculo.Location = New System.Drawing.Point(10, 95)
        Me.lblCanalCalculo.Name = "lblCanalCalculo"
        Me.lblCanalCalculo.Size = New System.Drawing.Size(157, 13)
        Me.lblCanalCalculo.TabIndex = 207
        Me.lblCanalCalculo.Text = "Canal cálculo Cobertura y MS/NS"
        '
        'cmbCanalCalculo
        '
        Me.cmbCanalCalculo.Location = New System.Drawing.Point(173, 92)
        Me.cmbCanalCalculo.Name = "cmbCanalCalculo"
        Me.cmbCanalCalculo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCanalCalculo.Properties.Items.AddRange(New Object() {"Particulares", "Empresas", "Mercado Neto", "Mercado Depurado", "RAC", "Todos los canales"})
        Me.cmbCanalCalculo.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.cmbCanalCalculo.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbCanalCalculo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCanalCalculo.Size = New System.Drawing.Size(134, 20)
        Me.cmbCanalCalculo.TabIndex = 206
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(238, 120)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(4, 13)
        Me.LabelControl1.TabIndex = 211
        Me.LabelControl1.Text = "-"
        '
        'dateFrom
        '
        Me.dateFrom.EditValue = New Date(2012, 6, 4, 0, 0, 0, 0)
        Me.dateFrom.Location = New System.Drawing.Point(173, 117)
        Me.dateFrom.Name = "dateFrom"
        Me.dateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dateFrom.Properties.DisplayFormat.FormatString = "yyyy-MM"
        Me.dateFrom.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dateFrom.Properties.EditFormat.FormatString = "yyyy-MM"
        Me.dateFrom.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dateFrom.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.dateFrom.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dateFrom.Properties.Mask.EditMask = "yyyy-MM"
        Me.dateFrom.Size = New System.Drawing.Size(64, 20)
        Me.dateFrom.TabIndex = 213
        '
        'dateTo
        '
        Me.dateTo.EditValue = New Date(2012, 6, 4, 0, 0, 0, 0)
        Me.dateTo.Location = New System.Drawing.Point(243, 117)
        Me.dateTo.Name = "dateTo"
        Me.dateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dateTo.Properties.DisplayFormat.FormatString = "yyyy-MM"
        Me.dateTo.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dateTo.Properties.EditFormat.FormatString = "yyyy-MM"
        Me.dateTo.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dateTo.Properties.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.dateTo.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dateTo.Properties.Mask.EditMask = "yyyy-MM"
        Me.dateTo.Size = New System.Drawing.Size(64, 20)
        Me.dateTo.TabIndex = 214
        '
        'TileNavPane1
        '
        Me.TileNavPane1.Buttons.Add(Me.NavInforme)
        Me.TileNavPane1.Buttons.Add(Me.NavSimulacion)
        Me.TileNavPane1.Buttons.Add(Me.NavComparacion)
        Me.TileNavPane1.Buttons.Add(Me.NavGenerar)
        Me.TileNavPane1.Categories.AddRange(New DevExpress.XtraBars.Navigation.TileNavCategory() {Me.TileNavCategory3})
        Me.TileNavPane1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 0)
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(948, 40)
        Me.TileNavPane1.TabIndex = 215
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'NavInforme
        '
        Me.NavInforme.Appearance.BackColor = System.Drawing.Color.White
        Me.NavInforme.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavInforme.Appearance.Options.UseBackColor = True
        Me.NavInforme.Appearance.Options.UseForeColor = True
        Me.NavInforme.AppearanceHovered.BackColor = System.Drawing.Color.White
        Me.NavInforme.AppearanceHovered.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavInforme.AppearanceHovered.Options.UseBackColor = True
        Me.NavInforme.AppearanceHovered.Options.UseForeColor = True
        Me.NavInforme.AppearanceSelected.BackColor = System.Drawing.Color.White
        Me.NavInforme.AppearanceSelected.Options.UseBackColor = True
        Me.NavInforme.Caption = "Informe"
        Me.NavInforme.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavInforme.ImageOptions.Image = CType(resources.GetObject("NavInforme.ImageOptions.Image"), System.Drawing.Image)
        Me.NavInforme.Name = "NavInforme"
        '
        'NavSimulacion
        '
        Me.NavSimulacion.Appearance.BackColor = System.Drawing.Color.White
        Me.NavSimulacion.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavSimulacion.Appearance.Options.UseBackColor = True
        Me.NavSimulacion.Appearance.Options.UseForeColor = True
        Me.NavSimulacion.AppearanceHovered.BackColor = System.Drawing.Color.White
        Me.NavSimulacion.AppearanceHovered.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavSimulacion.AppearanceHovered.Options.UseBackColor = True
        Me.NavSimulacion.AppearanceHovered.Options.UseForeColor = True
        Me.NavSimulacion.AppearanceSelected.BackColor = System.Drawing.Color.White
        Me.NavSimulacion.AppearanceSelected.Options.UseBackColor = True
        Me.NavSimulacion.Caption = "Simulación"
        Me.NavSimulacion.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavSimulacion.ImageOptions.Image = CType(resources.GetObject("NavSimulacion.ImageOptions.Image"), System.Drawing.Image)
        Me.NavSimulacion.Name = "NavSimulacion"
        '
        'NavComparacion
        '
        Me.NavComparacion.Appearance.BackColor = System.Drawing.Color.White
        Me.NavComparacion.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavComparacion.Appearance.Options.UseBackColor = True
        Me.NavComparacion.Appearance.Options.UseForeColor = True
        Me.NavComparacion.AppearanceHovered.BackColor = System.Drawing.Color.White
        Me.NavComparacion.AppearanceHovered.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.NavComparacion.AppearanceHovered.Options.UseBackColor = True
        Me.NavComparacion.AppearanceHovered.Options.UseForeColor = True
        Me.NavComparacion.AppearanceSelected.BackColor = System.Drawing.Color.White
        Me.NavComparacion.AppearanceSelected.Options.UseBackColor = True
        Me.NavComparacion.Caption = "Comparación"
        Me.NavComparacion.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavComparacion.ImageOptions.Image = CType(resources.GetObject("NavComparacion.ImageOptions.Image"), System.Drawing.Image)
        Me.NavComparacion.Name = "NavComparacion"
        '
        'NavGenerar
        '
        Me.NavGenerar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavGenerar.Caption = "Generar"
        Me.NavGenerar.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavGenerar.ImageOptions.Image = CType(resources.GetObject("NavGenerar.ImageOptions.Image"), System.Drawing.Image)
        Me.NavGenerar.Name = "NavGenerar"
        '
        'TileNavCategory3
        '
        Me.TileNavCategory3.Caption = "TileNavCategory3"
        Me.TileNavCategory3.Name = "TileNavCategory3"
        Me.TileNavCategory3.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement33.Text = "TileNavCategory3"
        Me.TileNavCategory3.Tile.Elements.Add(TileItemElement33)
        Me.TileNavCategory3.Tile.Name = "TileBarItem2"
        '
        'Logo
        '
        Me.Logo.Location = New System.Drawing.Point(784, 60)
        Me.Logo.Name = "Logo"
        Me.Logo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Logo.Properties.Appearance.Options.UseBackColor = True
        Me.Logo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Logo.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.Logo.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.Logo.Size = New System.Drawing.Size(143, 81)
        Me.Logo.TabIndex = 216
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(4, 12)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl3.TabIndex = 217
        Me.LabelControl3.Text = "Op.Ocultas"
        Me.LabelControl3.Visible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.cmbRedesNum)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.cmbRedesNumSim)
        Me.PanelControl1.Controls.Add(Me.rgOperacion)
        Me.PanelControl1.Location = New System.Drawing.Point(533, 139)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(412, 31)
        Me.PanelControl1.TabIndex = 218
        Me.PanelControl1.Visible = False
        '
        'labelMetodo
        '
        Me.labelMetodo.Location = New System.Drawing.Point(9, 60)
        Me.labelMetodo.Name = "labelMetodo"
        Me.labelMetodo.Size = New System.Drawing.Size(88, 13)
        Me.labelMetodo.TabIndex = 219
        Me.labelMetodo.Text = "Método de Cálculo"
        '
        'metodoSwitch
        '
        Me.metodoSwitch.EditValue = True
        Me.metodoSwitch.Location = New System.Drawing.Point(173, 55)
        Me.metodoSwitch.Name = "metodoSwitch"
        Me.metodoSwitch.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.metodoSwitch.Properties.Appearance.Options.UseFont = True
        Me.metodoSwitch.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.metodoSwitch.Properties.OffText = "Geotipos"
        Me.metodoSwitch.Properties.OnText = "Cuotas"
        Me.metodoSwitch.Size = New System.Drawing.Size(134, 24)
        Me.metodoSwitch.TabIndex = 220
        '
        'frmSeleccionRedSimulacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(948, 741)
        Me.Controls.Add(Me.metodoSwitch)
        Me.Controls.Add(Me.labelMetodo)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Controls.Add(Me.dateTo)
        Me.Controls.Add(Me.dateFrom)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblCanalCalculo)
        Me.Controls.Add(Me.cmbCanalCalculo)
        Me.Controls.Add(Me.chkMSNSAgentes)
        Me.Controls.Add(Me.btnAdminRed)
        Me.Controls.Add(Me.labelRedSimulacion)
        Me.Controls.Add(Me.cmbRedesSim)
        Me.Controls.Add(Me.groupParametros)
        Me.Controls.Add(Me.labelRedActual)
        Me.Controls.Add(Me.cmbRedes)
        Me.Controls.Add(Me.groupVariacion)
        Me.Controls.Add(Me.Dev_TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.Name = "frmSeleccionRedSimulacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selección de red"
        CType(Me.cmbRedes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabControl.ResumeLayout(False)
        Me.Dev_TabDashboard.ResumeLayout(False)
        Me.Dev_TabTerritorio.ResumeLayout(False)
        Me.Dev_TabTerritorio.PerformLayout()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConcesiones.ResumeLayout(False)
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPtosVenta.ResumeLayout(False)
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRedesNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDistancia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUmbralVentas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEficiencia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupParametros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupParametros.ResumeLayout(False)
        Me.groupParametros.PerformLayout()
        CType(Me.chkPermitirInvasionesConcesiones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPermitirInvasiones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupVariacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupVariacion.ResumeLayout(False)
        Me.groupVariacion.PerformLayout()
        CType(Me.txtVentasMercado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVentasMarca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarketShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMarketShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPorcentajeVolumenMercado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPorcentajeVolumen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRedesNumSim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRedesSim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgOperacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMSNSAgentes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCanalCalculo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.metodoSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
