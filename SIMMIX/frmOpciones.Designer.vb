<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpciones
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpciones))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnCaption = New DevExpress.XtraBars.BarButtonItem()
        Me.BtAplicar = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.GcActualizacion = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.GbSegBt = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbSegBt = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.GbSegAut = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbSegAut = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GcTiposMatricula = New DevExpress.XtraEditors.GroupControl()
        Me.LsTipoMatricula = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.GcOptions = New DevExpress.XtraEditors.GroupControl()
        Me.LsCanales = New DevExpress.XtraEditors.ListBoxControl()
        Me.chkCanalesMarca = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAdvertencias = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbGraficos = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GbRed = New DevExpress.XtraEditors.GroupControl()
        Me.cmbSchema = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.grpProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.LstProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.grpMercados = New DevExpress.XtraEditors.GroupControl()
        Me.lstMercados = New DevExpress.XtraEditors.ListBoxControl()
        Me.lblMercados = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl11 = New DevExpress.XtraEditors.GroupControl()
        Me.lblRuta = New DevExpress.XtraEditors.LabelControl()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GcActualizacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcActualizacion.SuspendLayout()
        CType(Me.GbSegBt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbSegBt.SuspendLayout()
        CType(Me.cmbSegBt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbSegAut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbSegAut.SuspendLayout()
        CType(Me.cmbSegAut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GcTiposMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTiposMatricula.SuspendLayout()
        CType(Me.LsTipoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GcOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcOptions.SuspendLayout()
        CType(Me.LsCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCanalesMarca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.cmbAdvertencias.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.cmbGraficos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbRed.SuspendLayout()
        CType(Me.cmbSchema.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias.SuspendLayout()
        CType(Me.LstProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMercados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMercados.SuspendLayout()
        CType(Me.lstMercados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl11.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageUsers
        '
        Me.ImageUsers.ImageStream = CType(resources.GetObject("ImageUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUsers.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageUsers.Images.SetKeyName(0, "upload.ico")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtAplicar, Me.BtnCaption})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 2
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCaption, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtAplicar)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnCaption
        '
        Me.BtnCaption.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnCaption.Caption = "Opciones de usuario"
        Me.BtnCaption.Enabled = False
        Me.BtnCaption.Id = 1
        Me.BtnCaption.ItemAppearance.Normal.Font = New System.Drawing.Font("Arial Narrow", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCaption.ItemAppearance.Normal.Options.UseFont = True
        Me.BtnCaption.Name = "BtnCaption"
        '
        'BtAplicar
        '
        Me.BtAplicar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtAplicar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtAplicar.Caption = "Aplicar cambios"
        Me.BtAplicar.Glyph = CType(resources.GetObject("BtAplicar.Glyph"), System.Drawing.Image)
        Me.BtAplicar.Id = 0
        Me.BtAplicar.Name = "BtAplicar"
        Me.BtAplicar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(908, 42)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 764)
        Me.barDockControlBottom.Size = New System.Drawing.Size(908, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 42)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 722)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(908, 42)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 722)
        '
        'GcActualizacion
        '
        Me.GcActualizacion.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GcActualizacion.AppearanceCaption.Options.UseFont = True
        Me.GcActualizacion.CaptionImage = CType(resources.GetObject("GcActualizacion.CaptionImage"), System.Drawing.Image)
        Me.GcActualizacion.Controls.Add(Me.LabelControl11)
        Me.GcActualizacion.Controls.Add(Me.GbSegBt)
        Me.GcActualizacion.Controls.Add(Me.LabelControl10)
        Me.GcActualizacion.Controls.Add(Me.GbSegAut)
        Me.GcActualizacion.Location = New System.Drawing.Point(5, 637)
        Me.GcActualizacion.Name = "GcActualizacion"
        Me.GcActualizacion.Size = New System.Drawing.Size(494, 111)
        Me.GcActualizacion.TabIndex = 212
        Me.GcActualizacion.Text = " Opciones de actualización"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl11.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl11.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl11.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl11.Location = New System.Drawing.Point(249, 72)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(237, 26)
        Me.LabelControl11.TabIndex = 4
        Me.LabelControl11.Text = "   Segmentar automáticamente los modelos nuevos por Marca-Modelo-BodyType-Año S" & _
    "erie."
        '
        'GbSegBt
        '
        Me.GbSegBt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GbSegBt.Controls.Add(Me.LabelControl13)
        Me.GbSegBt.Controls.Add(Me.cmbSegBt)
        Me.GbSegBt.Location = New System.Drawing.Point(6, 72)
        Me.GbSegBt.Name = "GbSegBt"
        Me.GbSegBt.ShowCaption = False
        Me.GbSegBt.Size = New System.Drawing.Size(237, 25)
        Me.GbSegBt.TabIndex = 3
        Me.GbSegBt.Text = "Nombre"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(147, 13)
        Me.LabelControl13.TabIndex = 1
        Me.LabelControl13.Text = "¿Segmentación por BodyType?"
        '
        'cmbSegBt
        '
        Me.cmbSegBt.Location = New System.Drawing.Point(160, 3)
        Me.cmbSegBt.Name = "cmbSegBt"
        Me.cmbSegBt.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmbSegBt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSegBt.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbSegBt.Size = New System.Drawing.Size(72, 20)
        Me.cmbSegBt.TabIndex = 0
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl10.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl10.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl10.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl10.Location = New System.Drawing.Point(248, 35)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(237, 26)
        Me.LabelControl10.TabIndex = 2
        Me.LabelControl10.Text = "   Actualizar automáticamente mi segmentación con la segmentación maestra."
        '
        'GbSegAut
        '
        Me.GbSegAut.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GbSegAut.Controls.Add(Me.LabelControl12)
        Me.GbSegAut.Controls.Add(Me.cmbSegAut)
        Me.GbSegAut.Location = New System.Drawing.Point(5, 35)
        Me.GbSegAut.Name = "GbSegAut"
        Me.GbSegAut.ShowCaption = False
        Me.GbSegAut.Size = New System.Drawing.Size(237, 25)
        Me.GbSegAut.TabIndex = 0
        Me.GbSegAut.Text = "Nombre"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl12.TabIndex = 1
        Me.LabelControl12.Text = "¿Segmentación Automática?"
        '
        'cmbSegAut
        '
        Me.cmbSegAut.Location = New System.Drawing.Point(161, 3)
        Me.cmbSegAut.Name = "cmbSegAut"
        Me.cmbSegAut.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmbSegAut.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSegAut.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbSegAut.Size = New System.Drawing.Size(71, 20)
        Me.cmbSegAut.TabIndex = 0
        '
        'GcTiposMatricula
        '
        Me.GcTiposMatricula.AllowGlyphSkinning = True
        Me.GcTiposMatricula.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GcTiposMatricula.AppearanceCaption.Options.UseFont = True
        Me.GcTiposMatricula.CaptionImage = CType(resources.GetObject("GcTiposMatricula.CaptionImage"), System.Drawing.Image)
        Me.GcTiposMatricula.Controls.Add(Me.LsTipoMatricula)
        Me.GcTiposMatricula.Controls.Add(Me.LabelControl8)
        Me.GcTiposMatricula.Controls.Add(Me.LabelControl9)
        Me.GcTiposMatricula.Location = New System.Drawing.Point(5, 443)
        Me.GcTiposMatricula.Name = "GcTiposMatricula"
        Me.GcTiposMatricula.Size = New System.Drawing.Size(494, 176)
        Me.GcTiposMatricula.TabIndex = 211
        Me.GcTiposMatricula.Text = " Tipos de Matrícula"
        '
        'LsTipoMatricula
        '
        Me.LsTipoMatricula.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LsTipoMatricula.Appearance.Options.UseFont = True
        Me.LsTipoMatricula.Location = New System.Drawing.Point(85, 42)
        Me.LsTipoMatricula.Name = "LsTipoMatricula"
        Me.LsTipoMatricula.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LsTipoMatricula.Size = New System.Drawing.Size(152, 127)
        Me.LsTipoMatricula.TabIndex = 49
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl8.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl8.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl8.Location = New System.Drawing.Point(245, 42)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(237, 118)
        Me.LabelControl8.TabIndex = 1
        Me.LabelControl8.Text = "  Seleccione los tipos de matricula que quiere que aparezcan marcados por defecto" & _
    ". " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Si elige todos, por defecto no se marcará ninguno y en los informes no habrá filtr" & _
    "os por tipo de matrícula."
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(12, 44)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(47, 26)
        Me.LabelControl9.TabIndex = 1
        Me.LabelControl9.Text = "Tipos de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Matrícula:"
        '
        'GcOptions
        '
        Me.GcOptions.AllowGlyphSkinning = True
        Me.GcOptions.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GcOptions.AppearanceCaption.Options.UseFont = True
        Me.GcOptions.CaptionImage = CType(resources.GetObject("GcOptions.CaptionImage"), System.Drawing.Image)
        Me.GcOptions.Controls.Add(Me.LsCanales)
        Me.GcOptions.Controls.Add(Me.chkCanalesMarca)
        Me.GcOptions.Controls.Add(Me.LabelControl7)
        Me.GcOptions.Controls.Add(Me.LabelControl6)
        Me.GcOptions.Location = New System.Drawing.Point(5, 277)
        Me.GcOptions.Name = "GcOptions"
        Me.GcOptions.Size = New System.Drawing.Size(494, 159)
        Me.GcOptions.TabIndex = 210
        Me.GcOptions.Text = " Opciones de selección"
        '
        'LsCanales
        '
        Me.LsCanales.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LsCanales.Appearance.Options.UseFont = True
        Me.LsCanales.Location = New System.Drawing.Point(85, 42)
        Me.LsCanales.Name = "LsCanales"
        Me.LsCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LsCanales.Size = New System.Drawing.Size(154, 113)
        Me.LsCanales.TabIndex = 48
        '
        'chkCanalesMarca
        '
        Me.chkCanalesMarca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCanalesMarca.Location = New System.Drawing.Point(245, 140)
        Me.chkCanalesMarca.MenuManager = Me.BarManager1
        Me.chkCanalesMarca.Name = "chkCanalesMarca"
        Me.chkCanalesMarca.Properties.Caption = "¿Utilizar la definición de canales de la marca?"
        Me.chkCanalesMarca.Size = New System.Drawing.Size(237, 19)
        Me.chkCanalesMarca.TabIndex = 10
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(12, 44)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(42, 13)
        Me.LabelControl7.TabIndex = 1
        Me.LabelControl7.Text = "Canales:"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl6.Location = New System.Drawing.Point(245, 42)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(237, 92)
        Me.LabelControl6.TabIndex = 1
        Me.LabelControl6.Text = "   Seleccione los canales que quiere que aparezcan marcados por defecto. " & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   Si elige todos, por defecto no se marcará ninguno y en los i" & _
    "nformes no habrá filtros por canales."
        '
        'GroupControl3
        '
        Me.GroupControl3.AllowGlyphSkinning = True
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.CaptionImage = CType(resources.GetObject("GroupControl3.CaptionImage"), System.Drawing.Image)
        Me.GroupControl3.Controls.Add(Me.LabelControl5)
        Me.GroupControl3.Controls.Add(Me.LabelControl4)
        Me.GroupControl3.Controls.Add(Me.cmbAdvertencias)
        Me.GroupControl3.Location = New System.Drawing.Point(5, 200)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(494, 67)
        Me.GroupControl3.TabIndex = 209
        Me.GroupControl3.Text = " Advertencias"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(12, 45)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl5.TabIndex = 1
        Me.LabelControl5.Text = "Advertencias:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl4.Location = New System.Drawing.Point(245, 41)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(236, 22)
        Me.LabelControl4.TabIndex = 1
        Me.LabelControl4.Text = "   Elija si quiere que se muestren las advertencias."
        '
        'cmbAdvertencias
        '
        Me.cmbAdvertencias.Location = New System.Drawing.Point(86, 42)
        Me.cmbAdvertencias.Name = "cmbAdvertencias"
        Me.cmbAdvertencias.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmbAdvertencias.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAdvertencias.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbAdvertencias.Size = New System.Drawing.Size(154, 20)
        Me.cmbAdvertencias.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.AllowGlyphSkinning = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.CaptionImage = CType(resources.GetObject("GroupControl1.CaptionImage"), System.Drawing.Image)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.cmbGraficos)
        Me.GroupControl1.Location = New System.Drawing.Point(5, 121)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(494, 73)
        Me.GroupControl1.TabIndex = 208
        Me.GroupControl1.Text = " Informes"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(12, 45)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl3.TabIndex = 1
        Me.LabelControl3.Text = "Informes:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(245, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(237, 32)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "   Elija si quiere que se muestre el gráfico cuando utilice la medida '% ^aa.' e" & _
    "n un informe."
        '
        'cmbGraficos
        '
        Me.cmbGraficos.Location = New System.Drawing.Point(86, 42)
        Me.cmbGraficos.Name = "cmbGraficos"
        Me.cmbGraficos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmbGraficos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGraficos.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbGraficos.Size = New System.Drawing.Size(154, 20)
        Me.cmbGraficos.TabIndex = 0
        '
        'GbRed
        '
        Me.GbRed.AllowGlyphSkinning = True
        Me.GbRed.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbRed.AppearanceCaption.Options.UseFont = True
        Me.GbRed.CaptionImage = CType(resources.GetObject("GbRed.CaptionImage"), System.Drawing.Image)
        Me.GbRed.Controls.Add(Me.cmbSchema)
        Me.GbRed.Controls.Add(Me.LabelControl16)
        Me.GbRed.Controls.Add(Me.LabelControl1)
        Me.GbRed.Location = New System.Drawing.Point(5, 38)
        Me.GbRed.Name = "GbRed"
        Me.GbRed.Size = New System.Drawing.Size(494, 69)
        Me.GbRed.TabIndex = 207
        Me.GbRed.Text = " Tema visual"
        '
        'cmbSchema
        '
        Me.cmbSchema.Location = New System.Drawing.Point(85, 42)
        Me.cmbSchema.MenuManager = Me.BarManager1
        Me.cmbSchema.Name = "cmbSchema"
        Me.cmbSchema.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmbSchema.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSchema.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbSchema.Size = New System.Drawing.Size(154, 20)
        Me.cmbSchema.TabIndex = 2
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(12, 45)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl16.TabIndex = 1
        Me.LabelControl16.Text = "Tema:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(245, 45)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(237, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Seleccione un tema visual para toda la aplicación."
        '
        'grpProvincias
        '
        Me.grpProvincias.AllowGlyphSkinning = True
        Me.grpProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpProvincias.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpProvincias.AppearanceCaption.Options.UseFont = True
        Me.grpProvincias.CaptionImage = CType(resources.GetObject("grpProvincias.CaptionImage"), System.Drawing.Image)
        Me.grpProvincias.Controls.Add(Me.LstProvincias)
        Me.grpProvincias.Controls.Add(Me.LabelControl14)
        Me.grpProvincias.Location = New System.Drawing.Point(515, 38)
        Me.grpProvincias.Name = "grpProvincias"
        Me.grpProvincias.Size = New System.Drawing.Size(388, 656)
        Me.grpProvincias.TabIndex = 217
        Me.grpProvincias.Text = " Provincias"
        '
        'LstProvincias
        '
        Me.LstProvincias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LstProvincias.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstProvincias.Appearance.Options.UseFont = True
        Me.LstProvincias.Location = New System.Drawing.Point(5, 42)
        Me.LstProvincias.Name = "LstProvincias"
        Me.LstProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstProvincias.Size = New System.Drawing.Size(168, 605)
        Me.LstProvincias.TabIndex = 48
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl14.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl14.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl14.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl14.Location = New System.Drawing.Point(179, 42)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(198, 105)
        Me.LabelControl14.TabIndex = 1
        Me.LabelControl14.Text = resources.GetString("LabelControl14.Text")
        '
        'grpMercados
        '
        Me.grpMercados.AllowGlyphSkinning = True
        Me.grpMercados.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpMercados.AppearanceCaption.Options.UseFont = True
        Me.grpMercados.CaptionImage = CType(resources.GetObject("grpMercados.CaptionImage"), System.Drawing.Image)
        Me.grpMercados.Controls.Add(Me.lstMercados)
        Me.grpMercados.Controls.Add(Me.lblMercados)
        Me.grpMercados.Controls.Add(Me.LabelControl15)
        Me.grpMercados.Location = New System.Drawing.Point(5, 622)
        Me.grpMercados.Name = "grpMercados"
        Me.grpMercados.Size = New System.Drawing.Size(494, 130)
        Me.grpMercados.TabIndex = 212
        Me.grpMercados.Text = "Mercados"
        '
        'lstMercados
        '
        Me.lstMercados.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMercados.Appearance.Options.UseFont = True
        Me.lstMercados.Location = New System.Drawing.Point(85, 42)
        Me.lstMercados.Name = "lstMercados"
        Me.lstMercados.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMercados.Size = New System.Drawing.Size(152, 79)
        Me.lstMercados.TabIndex = 49
        '
        'lblMercados
        '
        Me.lblMercados.Location = New System.Drawing.Point(12, 44)
        Me.lblMercados.Name = "lblMercados"
        Me.lblMercados.Size = New System.Drawing.Size(50, 13)
        Me.lblMercados.TabIndex = 1
        Me.lblMercados.Text = "Mercados:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl15.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl15.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl15.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl15.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl15.Location = New System.Drawing.Point(245, 42)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(237, 80)
        Me.LabelControl15.TabIndex = 1
        Me.LabelControl15.Text = "  Seleccione los mercados que quiere que aparezcan marcados por defecto. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Si elige to" & _
    "dos, por defecto no se marcará ninguno y en los informes no habrá filtros por me" & _
    "rcado."
        '
        'GroupControl5
        '
        Me.GroupControl5.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl5.AppearanceCaption.Options.UseFont = True
        Me.GroupControl5.Controls.Add(Me.SimpleButton1)
        Me.GroupControl5.Controls.Add(Me.GroupControl11)
        Me.GroupControl5.Location = New System.Drawing.Point(515, 693)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Size = New System.Drawing.Size(388, 55)
        Me.GroupControl5.TabIndex = 208
        Me.GroupControl5.Text = "Ruta exportaciónes en cadena"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Image = CType(resources.GetObject("SimpleButton1.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton1.Location = New System.Drawing.Point(10, 26)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(27, 23)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'GroupControl11
        '
        Me.GroupControl11.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl11.Controls.Add(Me.lblRuta)
        Me.GroupControl11.Location = New System.Drawing.Point(48, 25)
        Me.GroupControl11.Name = "GroupControl11"
        Me.GroupControl11.ShowCaption = False
        Me.GroupControl11.Size = New System.Drawing.Size(329, 25)
        Me.GroupControl11.TabIndex = 0
        Me.GroupControl11.Text = "Nombre"
        '
        'lblRuta
        '
        Me.lblRuta.Location = New System.Drawing.Point(5, 6)
        Me.lblRuta.Name = "lblRuta"
        Me.lblRuta.Size = New System.Drawing.Size(16, 13)
        Me.lblRuta.TabIndex = 1
        Me.lblRuta.Text = "C:\"
        '
        'frmOpciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 764)
        Me.Controls.Add(Me.GroupControl5)
        Me.Controls.Add(Me.grpMercados)
        Me.Controls.Add(Me.grpProvincias)
        Me.Controls.Add(Me.GcTiposMatricula)
        Me.Controls.Add(Me.GcOptions)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GbRed)
        Me.Controls.Add(Me.GcActualizacion)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpciones"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = " "
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GcActualizacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcActualizacion.ResumeLayout(False)
        CType(Me.GbSegBt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbSegBt.ResumeLayout(False)
        Me.GbSegBt.PerformLayout()
        CType(Me.cmbSegBt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbSegAut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbSegAut.ResumeLayout(False)
        Me.GbSegAut.PerformLayout()
        CType(Me.cmbSegAut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GcTiposMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTiposMatricula.ResumeLayout(False)
        Me.GcTiposMatricula.PerformLayout()
        CType(Me.LsTipoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GcOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcOptions.ResumeLayout(False)
        Me.GcOptions.PerformLayout()
        CType(Me.LsCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCanalesMarca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.cmbAdvertencias.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.cmbGraficos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbRed.ResumeLayout(False)
        Me.GbRed.PerformLayout()
        CType(Me.cmbSchema.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias.ResumeLayout(False)
        CType(Me.LstProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMercados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMercados.ResumeLayout(False)
        Me.grpMercados.PerformLayout()
        CType(Me.lstMercados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl11.ResumeLayout(False)
        Me.GroupControl11.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageUsers As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BtAplicar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents GcActualizacion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GbSegBt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbSegBt As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GbSegAut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbSegAut As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GcTiposMatricula As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GcOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbAdvertencias As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbGraficos As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GbRed As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbSchema As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LsTipoMatricula As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LsCanales As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents chkCanalesMarca As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BtnCaption As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LstProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents grpMercados As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstMercados As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblMercados As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl11 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblRuta As DevExpress.XtraEditors.LabelControl
End Class
