<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_PushPin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_PushPin))
        Me.Dev_TabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.Dev_TabCompetidores = New DevExpress.XtraTab.XtraTabPage()
        Me.pcDeshabilitadas = New DevExpress.XtraEditors.PanelControl()
        Me.GrpRegiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstRegiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpZonas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.grpPtosVenta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstPtosVenta = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpAM = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstAM = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.GrpMarcaPropia = New DevExpress.XtraEditors.GroupControl()
        Me.CheckMarcaPropia = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.GrpMarcas = New DevExpress.XtraEditors.GroupControl()
        Me.btnSelectAllComp = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckMarcas = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.grpProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.CheckProv = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllProv = New DevExpress.XtraEditors.SimpleButton()
        Me.tsPrinSec = New DevExpress.XtraEditors.ToggleSwitch()
        Me.Dev_TabCaracteristicas = New DevExpress.XtraTab.XtraTabPage()
        Me.tsPrinSec_carac = New DevExpress.XtraEditors.ToggleSwitch()
        Me.grpProvincias_carac = New DevExpress.XtraEditors.GroupControl()
        Me.CheckProv_carac = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btnSelectAllProv_Carac = New DevExpress.XtraEditors.SimpleButton()
        Me.grpRedes = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedRed = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Def_Campo_2 = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedNumSubCampo2 = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Def_Campo_1 = New DevExpress.XtraEditors.GroupControl()
        Me.CheckedNumSubCampo1 = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.TileNavSeleccionDR = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.txtInst = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavLimpiar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavAplicar = New DevExpress.XtraBars.Navigation.NavButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabControl.SuspendLayout()
        Me.Dev_TabCompetidores.SuspendLayout()
        CType(Me.pcDeshabilitadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcDeshabilitadas.SuspendLayout()
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRegiones.SuspendLayout()
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpZonas.SuspendLayout()
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPtosVenta.SuspendLayout()
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAM.SuspendLayout()
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConcesiones.SuspendLayout()
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMarcaPropia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMarcaPropia.SuspendLayout()
        CType(Me.CheckMarcaPropia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMarcas.SuspendLayout()
        CType(Me.CheckMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias.SuspendLayout()
        CType(Me.CheckProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsPrinSec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Dev_TabCaracteristicas.SuspendLayout()
        CType(Me.tsPrinSec_carac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProvincias_carac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias_carac.SuspendLayout()
        CType(Me.CheckProv_carac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRedes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRedes.SuspendLayout()
        CType(Me.CheckedRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Def_Campo_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Def_Campo_2.SuspendLayout()
        CType(Me.CheckedNumSubCampo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Def_Campo_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Def_Campo_1.SuspendLayout()
        CType(Me.CheckedNumSubCampo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavSeleccionDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Dev_TabControl
        '
        Me.Dev_TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_TabControl.Location = New System.Drawing.Point(2, 2)
        Me.Dev_TabControl.Name = "Dev_TabControl"
        Me.Dev_TabControl.SelectedTabPage = Me.Dev_TabCompetidores
        Me.Dev_TabControl.Size = New System.Drawing.Size(322, 531)
        Me.Dev_TabControl.TabIndex = 203
        Me.Dev_TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_TabCompetidores, Me.Dev_TabCaracteristicas})
        '
        'Dev_TabCompetidores
        '
        Me.Dev_TabCompetidores.Controls.Add(Me.pcDeshabilitadas)
        Me.Dev_TabCompetidores.Controls.Add(Me.GrpMarcaPropia)
        Me.Dev_TabCompetidores.Controls.Add(Me.GrpMarcas)
        Me.Dev_TabCompetidores.Controls.Add(Me.grpProvincias)
        Me.Dev_TabCompetidores.Controls.Add(Me.tsPrinSec)
        Me.Dev_TabCompetidores.Name = "Dev_TabCompetidores"
        Me.Dev_TabCompetidores.Size = New System.Drawing.Size(316, 503)
        Me.Dev_TabCompetidores.Text = "Competidores"
        '
        'pcDeshabilitadas
        '
        Me.pcDeshabilitadas.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pcDeshabilitadas.Appearance.Options.UseBackColor = True
        Me.pcDeshabilitadas.Controls.Add(Me.GrpRegiones)
        Me.pcDeshabilitadas.Controls.Add(Me.GrpZonas)
        Me.pcDeshabilitadas.Controls.Add(Me.grpPtosVenta)
        Me.pcDeshabilitadas.Controls.Add(Me.GrpAM)
        Me.pcDeshabilitadas.Controls.Add(Me.GrpConcesiones)
        Me.pcDeshabilitadas.Location = New System.Drawing.Point(147, 502)
        Me.pcDeshabilitadas.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.pcDeshabilitadas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pcDeshabilitadas.Name = "pcDeshabilitadas"
        Me.pcDeshabilitadas.Size = New System.Drawing.Size(505, 48)
        Me.pcDeshabilitadas.TabIndex = 23
        Me.pcDeshabilitadas.Visible = False
        '
        'GrpRegiones
        '
        Me.GrpRegiones.Controls.Add(Me.Dev_LstRegiones)
        Me.GrpRegiones.Enabled = False
        Me.GrpRegiones.Location = New System.Drawing.Point(19, 16)
        Me.GrpRegiones.Name = "GrpRegiones"
        Me.GrpRegiones.Size = New System.Drawing.Size(130, 265)
        Me.GrpRegiones.TabIndex = 11
        Me.GrpRegiones.Text = "Regiones"
        Me.GrpRegiones.Visible = False
        '
        'Dev_LstRegiones
        '
        Me.Dev_LstRegiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstRegiones.Location = New System.Drawing.Point(2, 20)
        Me.Dev_LstRegiones.Name = "Dev_LstRegiones"
        Me.Dev_LstRegiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstRegiones.Size = New System.Drawing.Size(126, 243)
        Me.Dev_LstRegiones.TabIndex = 0
        '
        'GrpZonas
        '
        Me.GrpZonas.Controls.Add(Me.Dev_LstZonas)
        Me.GrpZonas.Enabled = False
        Me.GrpZonas.Location = New System.Drawing.Point(152, 118)
        Me.GrpZonas.Name = "GrpZonas"
        Me.GrpZonas.Size = New System.Drawing.Size(130, 165)
        Me.GrpZonas.TabIndex = 13
        Me.GrpZonas.Text = "Zonas"
        Me.GrpZonas.Visible = False
        '
        'Dev_LstZonas
        '
        Me.Dev_LstZonas.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstZonas.Location = New System.Drawing.Point(2, 20)
        Me.Dev_LstZonas.Name = "Dev_LstZonas"
        Me.Dev_LstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstZonas.Size = New System.Drawing.Size(126, 143)
        Me.Dev_LstZonas.TabIndex = 0
        '
        'grpPtosVenta
        '
        Me.grpPtosVenta.Controls.Add(Me.Dev_LstPtosVenta)
        Me.grpPtosVenta.Enabled = False
        Me.grpPtosVenta.Location = New System.Drawing.Point(286, 180)
        Me.grpPtosVenta.Name = "grpPtosVenta"
        Me.grpPtosVenta.Size = New System.Drawing.Size(194, 100)
        Me.grpPtosVenta.TabIndex = 19
        Me.grpPtosVenta.Text = "Puntos de Venta"
        Me.grpPtosVenta.Visible = False
        '
        'Dev_LstPtosVenta
        '
        Me.Dev_LstPtosVenta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstPtosVenta.Location = New System.Drawing.Point(2, 20)
        Me.Dev_LstPtosVenta.Name = "Dev_LstPtosVenta"
        Me.Dev_LstPtosVenta.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstPtosVenta.Size = New System.Drawing.Size(190, 78)
        Me.Dev_LstPtosVenta.TabIndex = 0
        '
        'GrpAM
        '
        Me.GrpAM.Controls.Add(Me.Dev_LstAM)
        Me.GrpAM.Enabled = False
        Me.GrpAM.Location = New System.Drawing.Point(153, 16)
        Me.GrpAM.Name = "GrpAM"
        Me.GrpAM.Size = New System.Drawing.Size(130, 98)
        Me.GrpAM.TabIndex = 20
        Me.GrpAM.Text = "Area Manager"
        Me.GrpAM.Visible = False
        '
        'Dev_LstAM
        '
        Me.Dev_LstAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstAM.Location = New System.Drawing.Point(2, 20)
        Me.Dev_LstAM.Name = "Dev_LstAM"
        Me.Dev_LstAM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstAM.Size = New System.Drawing.Size(126, 76)
        Me.Dev_LstAM.TabIndex = 0
        '
        'GrpConcesiones
        '
        Me.GrpConcesiones.Controls.Add(Me.Dev_LstConcesiones)
        Me.GrpConcesiones.Enabled = False
        Me.GrpConcesiones.Location = New System.Drawing.Point(286, 16)
        Me.GrpConcesiones.Name = "GrpConcesiones"
        Me.GrpConcesiones.Size = New System.Drawing.Size(194, 264)
        Me.GrpConcesiones.TabIndex = 12
        Me.GrpConcesiones.Text = "Concesiones"
        Me.GrpConcesiones.Visible = False
        '
        'Dev_LstConcesiones
        '
        Me.Dev_LstConcesiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_LstConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstConcesiones.Location = New System.Drawing.Point(2, 20)
        Me.Dev_LstConcesiones.Name = "Dev_LstConcesiones"
        Me.Dev_LstConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_LstConcesiones.Size = New System.Drawing.Size(190, 242)
        Me.Dev_LstConcesiones.TabIndex = 0
        '
        'GrpMarcaPropia
        '
        Me.GrpMarcaPropia.Controls.Add(Me.CheckMarcaPropia)
        Me.GrpMarcaPropia.Location = New System.Drawing.Point(143, 37)
        Me.GrpMarcaPropia.LookAndFeel.SkinName = "Whiteprint"
        Me.GrpMarcaPropia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpMarcaPropia.Name = "GrpMarcaPropia"
        Me.GrpMarcaPropia.Size = New System.Drawing.Size(170, 51)
        Me.GrpMarcaPropia.TabIndex = 22
        Me.GrpMarcaPropia.Text = "       Marca Propia"
        '
        'CheckMarcaPropia
        '
        Me.CheckMarcaPropia.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMarcaPropia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckMarcaPropia.Location = New System.Drawing.Point(2, 22)
        Me.CheckMarcaPropia.Name = "CheckMarcaPropia"
        Me.CheckMarcaPropia.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.CheckMarcaPropia.Size = New System.Drawing.Size(166, 27)
        Me.CheckMarcaPropia.TabIndex = 0
        '
        'GrpMarcas
        '
        Me.GrpMarcas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GrpMarcas.Controls.Add(Me.btnSelectAllComp)
        Me.GrpMarcas.Controls.Add(Me.CheckMarcas)
        Me.GrpMarcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.GrpMarcas.Location = New System.Drawing.Point(145, 94)
        Me.GrpMarcas.LookAndFeel.SkinName = "Whiteprint"
        Me.GrpMarcas.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpMarcas.Name = "GrpMarcas"
        Me.GrpMarcas.Size = New System.Drawing.Size(168, 404)
        Me.GrpMarcas.TabIndex = 21
        Me.GrpMarcas.Text = "       Competidores"
        '
        'btnSelectAllComp
        '
        Me.btnSelectAllComp.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllComp.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllComp.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllComp.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllComp.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllComp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllComp.Image = CType(resources.GetObject("btnSelectAllComp.Image"), System.Drawing.Image)
        Me.btnSelectAllComp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSelectAllComp.Location = New System.Drawing.Point(0, 1)
        Me.btnSelectAllComp.Name = "btnSelectAllComp"
        Me.btnSelectAllComp.Size = New System.Drawing.Size(24, 19)
        Me.btnSelectAllComp.TabIndex = 22
        '
        'CheckMarcas
        '
        Me.CheckMarcas.CheckOnClick = True
        Me.CheckMarcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMarcas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckMarcas.Location = New System.Drawing.Point(2, 22)
        Me.CheckMarcas.Name = "CheckMarcas"
        Me.CheckMarcas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckMarcas.Size = New System.Drawing.Size(164, 380)
        Me.CheckMarcas.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckMarcas.TabIndex = 0
        '
        'grpProvincias
        '
        Me.grpProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpProvincias.Controls.Add(Me.CheckProv)
        Me.grpProvincias.Controls.Add(Me.btnSelectAllProv)
        Me.grpProvincias.Location = New System.Drawing.Point(7, 37)
        Me.grpProvincias.LookAndFeel.SkinName = "Whiteprint"
        Me.grpProvincias.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpProvincias.Name = "grpProvincias"
        Me.grpProvincias.Size = New System.Drawing.Size(130, 461)
        Me.grpProvincias.TabIndex = 15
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
        Me.CheckProv.Size = New System.Drawing.Size(126, 437)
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
        Me.btnSelectAllProv.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSelectAllProv.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllProv.Name = "btnSelectAllProv"
        Me.btnSelectAllProv.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllProv.TabIndex = 23
        '
        'tsPrinSec
        '
        Me.tsPrinSec.EditValue = True
        Me.tsPrinSec.Location = New System.Drawing.Point(7, 7)
        Me.tsPrinSec.Name = "tsPrinSec"
        Me.tsPrinSec.Properties.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.tsPrinSec.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tsPrinSec.Properties.OffText = "Principal"
        Me.tsPrinSec.Properties.OnText = "Principal + Secundaria"
        Me.tsPrinSec.Size = New System.Drawing.Size(225, 24)
        Me.tsPrinSec.TabIndex = 24
        '
        'Dev_TabCaracteristicas
        '
        Me.Dev_TabCaracteristicas.Controls.Add(Me.tsPrinSec_carac)
        Me.Dev_TabCaracteristicas.Controls.Add(Me.grpProvincias_carac)
        Me.Dev_TabCaracteristicas.Controls.Add(Me.grpRedes)
        Me.Dev_TabCaracteristicas.Controls.Add(Me.Def_Campo_2)
        Me.Dev_TabCaracteristicas.Controls.Add(Me.Def_Campo_1)
        Me.Dev_TabCaracteristicas.Name = "Dev_TabCaracteristicas"
        Me.Dev_TabCaracteristicas.Size = New System.Drawing.Size(316, 497)
        Me.Dev_TabCaracteristicas.Text = "Características"
        '
        'tsPrinSec_carac
        '
        Me.tsPrinSec_carac.EditValue = True
        Me.tsPrinSec_carac.Location = New System.Drawing.Point(7, 7)
        Me.tsPrinSec_carac.Name = "tsPrinSec_carac"
        Me.tsPrinSec_carac.Properties.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.tsPrinSec_carac.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tsPrinSec_carac.Properties.OffText = "Principal"
        Me.tsPrinSec_carac.Properties.OnText = "Principal + Secundaria"
        Me.tsPrinSec_carac.Size = New System.Drawing.Size(184, 24)
        Me.tsPrinSec_carac.TabIndex = 26
        '
        'grpProvincias_carac
        '
        Me.grpProvincias_carac.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpProvincias_carac.Controls.Add(Me.CheckProv_carac)
        Me.grpProvincias_carac.Controls.Add(Me.btnSelectAllProv_Carac)
        Me.grpProvincias_carac.Location = New System.Drawing.Point(5, 37)
        Me.grpProvincias_carac.LookAndFeel.SkinName = "Whiteprint"
        Me.grpProvincias_carac.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpProvincias_carac.Name = "grpProvincias_carac"
        Me.grpProvincias_carac.Size = New System.Drawing.Size(130, 455)
        Me.grpProvincias_carac.TabIndex = 25
        Me.grpProvincias_carac.Text = "         Provincia"
        '
        'CheckProv_carac
        '
        Me.CheckProv_carac.CheckOnClick = True
        Me.CheckProv_carac.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckProv_carac.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckProv_carac.Location = New System.Drawing.Point(2, 22)
        Me.CheckProv_carac.Name = "CheckProv_carac"
        Me.CheckProv_carac.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckProv_carac.Size = New System.Drawing.Size(126, 431)
        Me.CheckProv_carac.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckProv_carac.TabIndex = 24
        '
        'btnSelectAllProv_Carac
        '
        Me.btnSelectAllProv_Carac.AppearanceHovered.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllProv_Carac.AppearanceHovered.Options.UseBackColor = True
        Me.btnSelectAllProv_Carac.AppearancePressed.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSelectAllProv_Carac.AppearancePressed.Options.UseBackColor = True
        Me.btnSelectAllProv_Carac.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSelectAllProv_Carac.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAllProv_Carac.Image = CType(resources.GetObject("btnSelectAllProv_Carac.Image"), System.Drawing.Image)
        Me.btnSelectAllProv_Carac.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSelectAllProv_Carac.Location = New System.Drawing.Point(1, 1)
        Me.btnSelectAllProv_Carac.Name = "btnSelectAllProv_Carac"
        Me.btnSelectAllProv_Carac.Size = New System.Drawing.Size(23, 19)
        Me.btnSelectAllProv_Carac.TabIndex = 23
        '
        'grpRedes
        '
        Me.grpRedes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpRedes.Controls.Add(Me.CheckedRed)
        Me.grpRedes.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpRedes.Location = New System.Drawing.Point(141, 273)
        Me.grpRedes.LookAndFeel.SkinName = "Whiteprint"
        Me.grpRedes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpRedes.Name = "grpRedes"
        Me.grpRedes.Size = New System.Drawing.Size(168, 219)
        Me.grpRedes.TabIndex = 24
        Me.grpRedes.Text = "Selección de red"
        '
        'CheckedRed
        '
        Me.CheckedRed.CheckOnClick = True
        Me.CheckedRed.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.CheckedRed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckedRed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedRed.Location = New System.Drawing.Point(2, 22)
        Me.CheckedRed.Name = "CheckedRed"
        Me.CheckedRed.Size = New System.Drawing.Size(164, 195)
        Me.CheckedRed.TabIndex = 0
        '
        'Def_Campo_2
        '
        Me.Def_Campo_2.Controls.Add(Me.CheckedNumSubCampo2)
        Me.Def_Campo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Def_Campo_2.Location = New System.Drawing.Point(143, 155)
        Me.Def_Campo_2.LookAndFeel.SkinName = "Whiteprint"
        Me.Def_Campo_2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Def_Campo_2.Name = "Def_Campo_2"
        Me.Def_Campo_2.Size = New System.Drawing.Size(168, 112)
        Me.Def_Campo_2.TabIndex = 23
        Me.Def_Campo_2.Text = "Def_Campo_2"
        '
        'CheckedNumSubCampo2
        '
        Me.CheckedNumSubCampo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckedNumSubCampo2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedNumSubCampo2.Location = New System.Drawing.Point(2, 22)
        Me.CheckedNumSubCampo2.Name = "CheckedNumSubCampo2"
        Me.CheckedNumSubCampo2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckedNumSubCampo2.Size = New System.Drawing.Size(164, 88)
        Me.CheckedNumSubCampo2.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckedNumSubCampo2.TabIndex = 0
        '
        'Def_Campo_1
        '
        Me.Def_Campo_1.Controls.Add(Me.CheckedNumSubCampo1)
        Me.Def_Campo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Def_Campo_1.Location = New System.Drawing.Point(143, 37)
        Me.Def_Campo_1.LookAndFeel.SkinName = "Whiteprint"
        Me.Def_Campo_1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Def_Campo_1.Name = "Def_Campo_1"
        Me.Def_Campo_1.Size = New System.Drawing.Size(170, 112)
        Me.Def_Campo_1.TabIndex = 22
        Me.Def_Campo_1.Text = "Def_Campo_1"
        '
        'CheckedNumSubCampo1
        '
        Me.CheckedNumSubCampo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckedNumSubCampo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedNumSubCampo1.Location = New System.Drawing.Point(2, 22)
        Me.CheckedNumSubCampo1.Name = "CheckedNumSubCampo1"
        Me.CheckedNumSubCampo1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckedNumSubCampo1.Size = New System.Drawing.Size(166, 88)
        Me.CheckedNumSubCampo1.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CheckedNumSubCampo1.TabIndex = 0
        '
        'TileNavSeleccionDR
        '
        Me.TileNavSeleccionDR.ButtonPadding = New System.Windows.Forms.Padding(12)
        Me.TileNavSeleccionDR.Buttons.Add(Me.txtInst)
        Me.TileNavSeleccionDR.Buttons.Add(Me.NavLimpiar)
        Me.TileNavSeleccionDR.Buttons.Add(Me.NavAplicar)
        '
        '
        '
        Me.TileNavSeleccionDR.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavSeleccionDR.DefaultCategory.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavSeleccionDR.DefaultCategory.OwnerCollection = Nothing
        Me.TileNavSeleccionDR.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavSeleccionDR.DefaultCategory.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        Me.TileNavSeleccionDR.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavSeleccionDR.Location = New System.Drawing.Point(0, 0)
        Me.TileNavSeleccionDR.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavSeleccionDR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavSeleccionDR.Name = "TileNavSeleccionDR"
        Me.TileNavSeleccionDR.OptionsPrimaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavSeleccionDR.OptionsSecondaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavSeleccionDR.Size = New System.Drawing.Size(326, 34)
        Me.TileNavSeleccionDR.TabIndex = 204
        Me.TileNavSeleccionDR.Text = "TileNavPane1"
        '
        'txtInst
        '
        Me.txtInst.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.txtInst.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtInst.Caption = "198"
        Me.txtInst.Glyph = My.Resources.Resources.ic_pin_drop_black_24dp
        Me.txtInst.GlyphAlignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.txtInst.Name = "txtInst"
        Me.txtInst.Visible = False
        '
        'NavLimpiar
        '
        Me.NavLimpiar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavLimpiar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavLimpiar.Caption = "Limpiar"
        Me.NavLimpiar.Glyph = My.Resources.Resources.ic_delete_sweep_black_24dp
        Me.NavLimpiar.Name = "NavLimpiar"
        '
        'NavAplicar
        '
        Me.NavAplicar.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavAplicar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavAplicar.Caption = "Aplicar"
        Me.NavAplicar.Glyph = My.Resources.Resources.ic_playlist_add_check_black_24dp
        Me.NavAplicar.Name = "NavAplicar"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Dev_TabControl)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 34)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(326, 535)
        Me.PanelControl1.TabIndex = 205
        '
        'UC_PushPin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.TileNavSeleccionDR)
        Me.Name = "UC_PushPin"
        Me.Size = New System.Drawing.Size(326, 569)
        CType(Me.Dev_TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabControl.ResumeLayout(False)
        Me.Dev_TabCompetidores.ResumeLayout(False)
        CType(Me.pcDeshabilitadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcDeshabilitadas.ResumeLayout(False)
        CType(Me.GrpRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRegiones.ResumeLayout(False)
        CType(Me.Dev_LstRegiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpZonas.ResumeLayout(False)
        CType(Me.Dev_LstZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPtosVenta.ResumeLayout(False)
        CType(Me.Dev_LstPtosVenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAM.ResumeLayout(False)
        CType(Me.Dev_LstAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConcesiones.ResumeLayout(False)
        CType(Me.Dev_LstConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMarcaPropia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMarcaPropia.ResumeLayout(False)
        CType(Me.CheckMarcaPropia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMarcas.ResumeLayout(False)
        CType(Me.CheckMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias.ResumeLayout(False)
        CType(Me.CheckProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsPrinSec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dev_TabCaracteristicas.ResumeLayout(False)
        CType(Me.tsPrinSec_carac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProvincias_carac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias_carac.ResumeLayout(False)
        CType(Me.CheckProv_carac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRedes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRedes.ResumeLayout(False)
        CType(Me.CheckedRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Def_Campo_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Def_Campo_2.ResumeLayout(False)
        CType(Me.CheckedNumSubCampo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Def_Campo_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Def_Campo_1.ResumeLayout(False)
        CType(Me.CheckedNumSubCampo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavSeleccionDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Dev_TabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Dev_TabCompetidores As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GrpMarcas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GrpAM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstAM As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents grpPtosVenta As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstPtosVenta As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents grpProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GrpZonas As DevExpress.XtraEditors.GroupControl
    Public WithEvents Dev_LstZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrpRegiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstRegiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_TabCaracteristicas As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents CheckMarcas As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents TileNavSeleccionDR As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavAplicar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnSelectAllComp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrpMarcaPropia As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckMarcaPropia As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents pcDeshabilitadas As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSelectAllProv As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CheckProv As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents tsPrinSec As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents NavLimpiar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents Def_Campo_2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckedNumSubCampo2 As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents Def_Campo_1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckedNumSubCampo1 As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents grpRedes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckedRed As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents tsPrinSec_carac As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents grpProvincias_carac As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckProv_carac As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSelectAllProv_Carac As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtInst As DevExpress.XtraBars.Navigation.NavButton

End Class
