<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCobSeleccion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCobSeleccion))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.rgrpTipoInforme = New DevExpress.XtraEditors.RadioGroup()
        Me.btnMostrar = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lstRedes = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lstCanales = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnCalcularRed = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesde = New DevExpress.XtraEditors.TimeEdit()
        Me.rgrpTerritorio = New DevExpress.XtraEditors.RadioGroup()
        Me.txtHasta = New DevExpress.XtraEditors.TimeEdit()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.lstConcesiones = New DevExpress.XtraEditors.ListBoxControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.lstZonas = New DevExpress.XtraEditors.ListBoxControl()
        Me.lstEspaña = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit3 = New DevExpress.XtraEditors.PictureEdit()
        Me.grpConcesiones = New DevExpress.XtraEditors.GroupControl()
        Me.grpZonas = New DevExpress.XtraEditors.GroupControl()
        Me.grpEspaña = New DevExpress.XtraEditors.GroupControl()
        Me.grpProvincias = New DevExpress.XtraEditors.GroupControl()
        Me.lstProvincias = New DevExpress.XtraEditors.ListBoxControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgrpTipoInforme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstRedes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstCanales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgrpTerritorio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstEspaña, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpConcesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConcesiones.SuspendLayout()
        CType(Me.grpZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpZonas.SuspendLayout()
        CType(Me.grpEspaña, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEspaña.SuspendLayout()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvincias.SuspendLayout()
        CType(Me.lstProvincias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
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
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.Image48
        Me.BarManager1.MaxItemId = 6
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(484, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 596)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(484, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 596)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(484, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 596)
        '
        'rgrpTipoInforme
        '
        Me.rgrpTipoInforme.EditValue = CType(0, Short)
        Me.rgrpTipoInforme.Location = New System.Drawing.Point(54, 507)
        Me.rgrpTipoInforme.MenuManager = Me.BarManager1
        Me.rgrpTipoInforme.Name = "rgrpTipoInforme"
        Me.rgrpTipoInforme.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgrpTipoInforme.Properties.Appearance.Options.UseBackColor = True
        Me.rgrpTipoInforme.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgrpTipoInforme.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Grid"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Mapa"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(2, Short), "Grid + mapa")})
        Me.rgrpTipoInforme.Size = New System.Drawing.Size(395, 37)
        Me.rgrpTipoInforme.TabIndex = 0
        '
        'btnMostrar
        '
        Me.btnMostrar.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnMostrar.Appearance.Options.UseFont = True
        Me.btnMostrar.Location = New System.Drawing.Point(49, 550)
        Me.btnMostrar.LookAndFeel.SkinMaskColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btnMostrar.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnMostrar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(400, 34)
        Me.btnMostrar.TabIndex = 3
        Me.btnMostrar.Text = "Mostrar"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(91, 17)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(191, 13)
        Me.LabelControl1.TabIndex = 197
        Me.LabelControl1.Text = "Selección de red, fechas y canales"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(55, 47)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(19, 13)
        Me.LabelControl2.TabIndex = 198
        Me.LabelControl2.Text = "Red"
        '
        'lstRedes
        '
        Me.lstRedes.Location = New System.Drawing.Point(54, 64)
        Me.lstRedes.Name = "lstRedes"
        Me.lstRedes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRedes.Size = New System.Drawing.Size(153, 103)
        Me.lstRedes.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(331, 47)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl3.TabIndex = 199
        Me.LabelControl3.Text = "Canales"
        '
        'lstCanales
        '
        Me.lstCanales.Location = New System.Drawing.Point(331, 66)
        Me.lstCanales.Name = "lstCanales"
        Me.lstCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCanales.Size = New System.Drawing.Size(118, 101)
        Me.lstCanales.TabIndex = 2
        '
        'btnCalcularRed
        '
        Me.btnCalcularRed.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCalcularRed.Appearance.Options.UseFont = True
        Me.btnCalcularRed.Location = New System.Drawing.Point(54, 178)
        Me.btnCalcularRed.LookAndFeel.SkinMaskColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btnCalcularRed.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnCalcularRed.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCalcularRed.Name = "btnCalcularRed"
        Me.btnCalcularRed.Size = New System.Drawing.Size(395, 34)
        Me.btnCalcularRed.TabIndex = 193
        Me.btnCalcularRed.Text = "Calcular red"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(252, 62)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl4.TabIndex = 200
        Me.LabelControl4.Text = "Desde"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(254, 128)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl5.TabIndex = 201
        Me.LabelControl5.Text = "Hasta"
        '
        'txtDesde
        '
        Me.txtDesde.EditValue = New Date(2012, 6, 4, 0, 0, 0, 0)
        Me.txtDesde.Location = New System.Drawing.Point(213, 81)
        Me.txtDesde.MenuManager = Me.BarManager1
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtDesde.Properties.DisplayFormat.FormatString = "yyyy-MM"
        Me.txtDesde.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtDesde.Properties.EditFormat.FormatString = "yyyy-MM"
        Me.txtDesde.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtDesde.Properties.Mask.EditMask = "yyyy-MM"
        Me.txtDesde.Size = New System.Drawing.Size(112, 20)
        Me.txtDesde.TabIndex = 194
        '
        'rgrpTerritorio
        '
        Me.rgrpTerritorio.EditValue = CType(0, Short)
        Me.rgrpTerritorio.Location = New System.Drawing.Point(73, 333)
        Me.rgrpTerritorio.MenuManager = Me.BarManager1
        Me.rgrpTerritorio.Name = "rgrpTerritorio"
        Me.rgrpTerritorio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgrpTerritorio.Properties.Appearance.Options.UseBackColor = True
        Me.rgrpTerritorio.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgrpTerritorio.Properties.Columns = 1
        Me.rgrpTerritorio.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "España"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Provincias")})
        Me.rgrpTerritorio.Size = New System.Drawing.Size(86, 69)
        Me.rgrpTerritorio.TabIndex = 1
        '
        'txtHasta
        '
        Me.txtHasta.EditValue = New Date(2012, 6, 4, 0, 0, 0, 0)
        Me.txtHasta.Location = New System.Drawing.Point(213, 147)
        Me.txtHasta.MenuManager = Me.BarManager1
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtHasta.Properties.DisplayFormat.FormatString = "yyyy-MM"
        Me.txtHasta.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtHasta.Properties.EditFormat.FormatString = "yyyy-MM"
        Me.txtHasta.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtHasta.Properties.Mask.EditMask = "yyyy-MM"
        Me.txtHasta.Size = New System.Drawing.Size(112, 20)
        Me.txtHasta.TabIndex = 196
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = CType(resources.GetObject("PictureEdit1.EditValue"), Object)
        Me.PictureEdit1.Location = New System.Drawing.Point(51, 7)
        Me.PictureEdit1.MenuManager = Me.BarManager1
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(34, 34)
        Me.PictureEdit1.TabIndex = 202
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(91, 240)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(125, 13)
        Me.LabelControl6.TabIndex = 207
        Me.LabelControl6.Text = "Selección de territorio"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.EditValue = CType(resources.GetObject("PictureEdit2.EditValue"), Object)
        Me.PictureEdit2.Location = New System.Drawing.Point(51, 230)
        Me.PictureEdit2.MenuManager = Me.BarManager1
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit2.Size = New System.Drawing.Size(34, 34)
        Me.PictureEdit2.TabIndex = 208
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl7.TabIndex = 209
        Me.LabelControl7.Text = "Provincias"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(0, 4)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl8.TabIndex = 210
        Me.LabelControl8.Text = "Concesiones"
        '
        'lstConcesiones
        '
        Me.lstConcesiones.Location = New System.Drawing.Point(0, 22)
        Me.lstConcesiones.Name = "lstConcesiones"
        Me.lstConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstConcesiones.Size = New System.Drawing.Size(224, 115)
        Me.lstConcesiones.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 211
        Me.Label1.Text = "Zonas"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl9.TabIndex = 212
        Me.LabelControl9.Text = "Territorio"
        '
        'lstZonas
        '
        Me.lstZonas.Location = New System.Drawing.Point(2, 23)
        Me.lstZonas.Name = "lstZonas"
        Me.lstZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstZonas.Size = New System.Drawing.Size(137, 11)
        Me.lstZonas.TabIndex = 1
        '
        'lstEspaña
        '
        Me.lstEspaña.Location = New System.Drawing.Point(3, 21)
        Me.lstEspaña.LookAndFeel.SkinName = "Seven Classic"
        Me.lstEspaña.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstEspaña.Name = "lstEspaña"
        Me.lstEspaña.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstEspaña.Size = New System.Drawing.Size(137, 168)
        Me.lstEspaña.TabIndex = 1
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(91, 481)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl10.TabIndex = 213
        Me.LabelControl10.Text = "Tipo de informe"
        '
        'PictureEdit3
        '
        Me.PictureEdit3.EditValue = CType(resources.GetObject("PictureEdit3.EditValue"), Object)
        Me.PictureEdit3.Location = New System.Drawing.Point(51, 471)
        Me.PictureEdit3.MenuManager = Me.BarManager1
        Me.PictureEdit3.Name = "PictureEdit3"
        Me.PictureEdit3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit3.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit3.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit3.Size = New System.Drawing.Size(34, 34)
        Me.PictureEdit3.TabIndex = 214
        '
        'grpConcesiones
        '
        Me.grpConcesiones.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpConcesiones.Controls.Add(Me.LabelControl8)
        Me.grpConcesiones.Controls.Add(Me.lstConcesiones)
        Me.grpConcesiones.Location = New System.Drawing.Point(6, 44)
        Me.grpConcesiones.Name = "grpConcesiones"
        Me.grpConcesiones.Size = New System.Drawing.Size(85, 40)
        Me.grpConcesiones.TabIndex = 215
        '
        'grpZonas
        '
        Me.grpZonas.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpZonas.Controls.Add(Me.lstZonas)
        Me.grpZonas.Controls.Add(Me.Label1)
        Me.grpZonas.Location = New System.Drawing.Point(104, 44)
        Me.grpZonas.Name = "grpZonas"
        Me.grpZonas.Size = New System.Drawing.Size(85, 40)
        Me.grpZonas.TabIndex = 216
        '
        'grpEspaña
        '
        Me.grpEspaña.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpEspaña.Controls.Add(Me.LabelControl9)
        Me.grpEspaña.Controls.Add(Me.lstEspaña)
        Me.grpEspaña.Location = New System.Drawing.Point(163, 271)
        Me.grpEspaña.Name = "grpEspaña"
        Me.grpEspaña.Size = New System.Drawing.Size(150, 192)
        Me.grpEspaña.TabIndex = 217
        '
        'grpProvincias
        '
        Me.grpProvincias.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpProvincias.Controls.Add(Me.lstProvincias)
        Me.grpProvincias.Controls.Add(Me.LabelControl7)
        Me.grpProvincias.Location = New System.Drawing.Point(220, 271)
        Me.grpProvincias.Name = "grpProvincias"
        Me.grpProvincias.Size = New System.Drawing.Size(229, 192)
        Me.grpProvincias.TabIndex = 218
        '
        'lstProvincias
        '
        Me.lstProvincias.Location = New System.Drawing.Point(3, 21)
        Me.lstProvincias.LookAndFeel.SkinName = "Seven Classic"
        Me.lstProvincias.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstProvincias.Name = "lstProvincias"
        Me.lstProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstProvincias.Size = New System.Drawing.Size(223, 168)
        Me.lstProvincias.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.grpConcesiones)
        Me.PanelControl1.Controls.Add(Me.grpZonas)
        Me.PanelControl1.Location = New System.Drawing.Point(455, 307)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(128, 100)
        Me.PanelControl1.TabIndex = 223
        Me.PanelControl1.Visible = False
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(7, 13)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(93, 13)
        Me.LabelControl11.TabIndex = 217
        Me.LabelControl11.Text = "PANELES OCULTOS"
        '
        'frmCobSeleccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 596)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.grpProvincias)
        Me.Controls.Add(Me.grpEspaña)
        Me.Controls.Add(Me.PictureEdit3)
        Me.Controls.Add(Me.rgrpTipoInforme)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.PictureEdit2)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.txtHasta)
        Me.Controls.Add(Me.rgrpTerritorio)
        Me.Controls.Add(Me.txtDesde)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.btnCalcularRed)
        Me.Controls.Add(Me.lstCanales)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.lstRedes)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnMostrar)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmCobSeleccion.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.ShowIcon = False
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 635)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 635)
        Me.Name = "frmCobSeleccion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selección de filtros para el cálculo de cobertura"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgrpTipoInforme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstRedes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstCanales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgrpTerritorio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstEspaña, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpConcesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConcesiones.ResumeLayout(False)
        Me.grpConcesiones.PerformLayout()
        CType(Me.grpZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpZonas.ResumeLayout(False)
        Me.grpZonas.PerformLayout()
        CType(Me.grpEspaña, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEspaña.ResumeLayout(False)
        Me.grpEspaña.PerformLayout()
        CType(Me.grpProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvincias.ResumeLayout(False)
        Me.grpProvincias.PerformLayout()
        CType(Me.lstProvincias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageUsers As System.Windows.Forms.ImageList
    Friend WithEvents Image48 As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents lstEspaña As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstConcesiones As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtHasta As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents rgrpTerritorio As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtDesde As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCalcularRed As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lstCanales As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstRedes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMostrar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rgrpTipoInforme As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents PictureEdit3 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpConcesiones As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpProvincias As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpEspaña As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpZonas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstProvincias As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
End Class
