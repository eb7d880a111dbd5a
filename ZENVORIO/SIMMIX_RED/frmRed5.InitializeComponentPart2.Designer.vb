Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        CType(Me.grdAsignacion, DevExpress.XtraEditors.Container.EditorContainer).RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemImageComboBox1, Me.RepositoryItemPictureEdit1, Me.RepositoryItemCheckEdit2})
        Me.grdAsignacion.Size = New System.Drawing.Size(683, 728)
        Me.grdAsignacion.TabIndex = 135
        Me.grdAsignacion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAsignacion})
        '
        'gvAsignacion
        '
        Me.gvAsignacion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvAsignacion.GridControl = Me.grdAsignacion
        Me.gvAsignacion.Name = "gvAsignacion"
        Me.gvAsignacion.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAsignacion.OptionsCustomization.AllowGroup = False
        Me.gvAsignacion.OptionsCustomization.AllowRowSizing = True
        Me.gvAsignacion.OptionsSelection.MultiSelect = True
        Me.gvAsignacion.OptionsView.ColumnAutoWidth = False
        Me.gvAsignacion.OptionsView.ShowGroupPanel = False
        Me.gvAsignacion.OptionsView.ShowViewCaption = True
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'RepositoryItemImageComboBox1
        '
        Me.RepositoryItemImageComboBox1.AutoHeight = False
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.RepositoryItemImageComboBox1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageComboBox1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", False, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", True, 1)})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'GCAsigFiltro
        '
        Me.GCAsigFiltro.Controls.Add(Me.txtAsigFiltro)
        Me.GCAsigFiltro.Controls.Add(Me.lblAsigFiltrar)
        Me.GCAsigFiltro.Location = New System.Drawing.Point(7, 367)
        Me.GCAsigFiltro.Name = "GCAsigFiltro"
        Me.GCAsigFiltro.ShowCaption = False
        Me.GCAsigFiltro.Size = New System.Drawing.Size(203, 31)
        Me.GCAsigFiltro.TabIndex = 4
        Me.GCAsigFiltro.Text = "GroupControl1"
        '
        'txtAsigFiltro
        '
        Me.txtAsigFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAsigFiltro.Location = New System.Drawing.Point(83, 6)
        Me.txtAsigFiltro.Name = "txtAsigFiltro"
        Me.txtAsigFiltro.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtAsigFiltro.Size = New System.Drawing.Size(115, 20)
        Me.txtAsigFiltro.TabIndex = 3
        '
        'lblAsigFiltrar
        '
        Me.lblAsigFiltrar.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAsigFiltrar.Appearance.Options.UseFont = True
        Me.lblAsigFiltrar.Location = New System.Drawing.Point(5, 9)
        Me.lblAsigFiltrar.Name = "lblAsigFiltrar"
        Me.lblAsigFiltrar.Size = New System.Drawing.Size(59, 13)
        Me.lblAsigFiltrar.TabIndex = 2
        Me.lblAsigFiltrar.Text = "Filtrar por:"
        '
        'GCAsigCPs
        '
        Me.GCAsigCPs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GCAsigCPs.Controls.Add(Me.Dev_lstAsigCPs)
        Me.GCAsigCPs.Location = New System.Drawing.Point(7, 403)
        Me.GCAsigCPs.Name = "GCAsigCPs"
        Me.GCAsigCPs.Size = New System.Drawing.Size(203, 293)
        Me.GCAsigCPs.TabIndex = 3
        Me.GCAsigCPs.Text = "Códigos Postales"
        '
        'Dev_lstAsigCPs
        '
        Me.Dev_lstAsigCPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigCPs.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstAsigCPs.MultiColumn = True
        Me.Dev_lstAsigCPs.Name = "Dev_lstAsigCPs"
        Me.Dev_lstAsigCPs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigCPs.Size = New System.Drawing.Size(199, 270)
        Me.Dev_lstAsigCPs.TabIndex = 0
        '
        'GCAsigMunicipios
        '
        Me.GCAsigMunicipios.Controls.Add(Me.Dev_lstAsigMunicipios)
        Me.GCAsigMunicipios.Location = New System.Drawing.Point(7, 186)
        Me.GCAsigMunicipios.Name = "GCAsigMunicipios"
        Me.GCAsigMunicipios.Size = New System.Drawing.Size(203, 175)
        Me.GCAsigMunicipios.TabIndex = 2
        Me.GCAsigMunicipios.Text = "Municipios"
        '
        'Dev_lstAsigMunicipios
        '
        Me.Dev_lstAsigMunicipios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigMunicipios.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstAsigMunicipios.Name = "Dev_lstAsigMunicipios"
        Me.Dev_lstAsigMunicipios.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigMunicipios.Size = New System.Drawing.Size(199, 152)
        Me.Dev_lstAsigMunicipios.TabIndex = 0
        '
        'GCAsigProvincias
        '
        Me.GCAsigProvincias.Controls.Add(Me.Dev_lstAsigProvincias)
        Me.GCAsigProvincias.Location = New System.Drawing.Point(7, 5)
        Me.GCAsigProvincias.Name = "GCAsigProvincias"
        Me.GCAsigProvincias.Size = New System.Drawing.Size(203, 175)
        Me.GCAsigProvincias.TabIndex = 1
        Me.GCAsigProvincias.Text = "Provincias"
        '
        'Dev_lstAsigProvincias
        '
        Me.Dev_lstAsigProvincias.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstAsigProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstAsigProvincias.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstAsigProvincias.Name = "Dev_lstAsigProvincias"
        Me.Dev_lstAsigProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstAsigProvincias.Size = New System.Drawing.Size(199, 152)
        Me.Dev_lstAsigProvincias.TabIndex = 0
        '
        'Dev_Mantenimiento
        '
        Me.Dev_Mantenimiento.Controls.Add(Me.pnlMantenimiento)
        Me.Dev_Mantenimiento.Name = "Dev_Mantenimiento"
        Me.Dev_Mantenimiento.Size = New System.Drawing.Size(901, 733)
        Me.Dev_Mantenimiento.Text = "Mantenimiento"
        '
        'pnlMantenimiento
        '
        Me.pnlMantenimiento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMantenimiento.AutoSize = True
        Me.pnlMantenimiento.Controls.Add(Me.GC_PV)
        Me.pnlMantenimiento.Controls.Add(Me.GC_Concesiones)
        Me.pnlMantenimiento.Controls.Add(Me.GC_AM)
        Me.pnlMantenimiento.Controls.Add(Me.GC_Zonas)
        Me.pnlMantenimiento.Controls.Add(Me.Dev_DockTab2)
        Me.pnlMantenimiento.Controls.Add(Me.GC_Regiones)
        Me.pnlMantenimiento.Controls.Add(Me.grdMantenimiento)
        Me.pnlMantenimiento.Location = New System.Drawing.Point(0, 0)
        Me.pnlMantenimiento.Name = "pnlMantenimiento"
        Me.pnlMantenimiento.Size = New System.Drawing.Size(985, 886)
        Me.pnlMantenimiento.TabIndex = 0
        '
        'GC_PV
        '
        Me.GC_PV.Controls.Add(Me.GroupControl32)
        Me.GC_PV.Controls.Add(Me.GroupControl27)
        Me.GC_PV.Controls.Add(Me.GroupControl14)
        Me.GC_PV.Controls.Add(Me.btnMantPVGuardarSinMapa)
        Me.GC_PV.Controls.Add(Me.GroupControl15)
        Me.GC_PV.Controls.Add(Me.GroupControl16)
        Me.GC_PV.Controls.Add(Me.GroupControl17)
        Me.GC_PV.Controls.Add(Me.GroupControl18)
        Me.GC_PV.Controls.Add(Me.GroupControl19)
        Me.GC_PV.Controls.Add(Me.GroupControl20)
        Me.GC_PV.Controls.Add(Me.GroupControl21)
        Me.GC_PV.Controls.Add(Me.GroupControl22)
        Me.GC_PV.Controls.Add(Me.GroupControl23)
        Me.GC_PV.Controls.Add(Me.btnMantPVAceptar)
        Me.GC_PV.Controls.Add(Me.btnMantPVCancelar)
        Me.GC_PV.Controls.Add(Me.GroupControl24)
        Me.GC_PV.Controls.Add(Me.GroupControl25)
        Me.GC_PV.Location = New System.Drawing.Point(505, 3)
        Me.GC_PV.Name = "GC_PV"
        Me.GC_PV.Size = New System.Drawing.Size(347, 487)
        Me.GC_PV.TabIndex = 133
        Me.GC_PV.Text = "Insertar Punto de Venta"
        Me.GC_PV.Visible = False
        '
        'GroupControl32
        '
        Me.GroupControl32.Controls.Add(Me.txtMantPVAM)
        Me.GroupControl32.Controls.Add(Me.lbPVAM)
        Me.GroupControl32.Location = New System.Drawing.Point(10, 25)
        Me.GroupControl32.Name = "GroupControl32"
        Me.GroupControl32.ShowCaption = False
        Me.GroupControl32.Size = New System.Drawing.Size(118, 31)
        Me.GroupControl32.TabIndex = 15
        Me.GroupControl32.Text = "GroupControl1"
        '
        'txtMantPVAM
        '
        Me.txtMantPVAM.Location = New System.Drawing.Point(83, 6)
        Me.txtMantPVAM.Name = "txtMantPVAM"
        Me.txtMantPVAM.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVAM.Size = New System.Drawing.Size(25, 20)
        Me.txtMantPVAM.TabIndex = 1
        '
        'lbPVAM
        '
        Me.lbPVAM.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPVAM.Appearance.Options.UseFont = True
        Me.lbPVAM.Location = New System.Drawing.Point(5, 9)
        Me.lbPVAM.Name = "lbPVAM"
        Me.lbPVAM.Size = New System.Drawing.Size(69, 13)
        Me.lbPVAM.TabIndex = 2
        Me.lbPVAM.Text = "Ar.Manager:"
        '
        'GroupControl27
        '
        Me.GroupControl27.Controls.Add(Me.txtMantPVCod)
        Me.GroupControl27.Controls.Add(Me.lbPVCodPv)
        Me.GroupControl27.Location = New System.Drawing.Point(10, 95)
        Me.GroupControl27.Name = "GroupControl27"
        Me.GroupControl27.ShowCaption = False
        Me.GroupControl27.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl27.TabIndex = 2
        Me.GroupControl27.Text = "GroupControl27"
        '
        'txtMantPVCod
        '
        Me.txtMantPVCod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVCod.Location = New System.Drawing.Point(110, 6)
        Me.txtMantPVCod.Name = "txtMantPVCod"
        Me.txtMantPVCod.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVCod.Size = New System.Drawing.Size(211, 20)
        Me.txtMantPVCod.TabIndex = 1
        '
        'lbPVCodPv
        '
        Me.lbPVCodPv.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPVCodPv.Appearance.Options.UseFont = True
        Me.lbPVCodPv.Location = New System.Drawing.Point(5, 9)
        Me.lbPVCodPv.Name = "lbPVCodPv"
        Me.lbPVCodPv.Size = New System.Drawing.Size(84, 13)
        Me.lbPVCodPv.TabIndex = 0
        Me.lbPVCodPv.Text = "Código P.Venta"
        '
        'GroupControl14
        '
        Me.GroupControl14.Controls.Add(Me.txtMantPVN)
        Me.GroupControl14.Controls.Add(Me.lbPVPV)
        Me.GroupControl14.Location = New System.Drawing.Point(10, 61)
        Me.GroupControl14.Name = "GroupControl14"
        Me.GroupControl14.ShowCaption = False
        Me.GroupControl14.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl14.TabIndex = 14
        Me.GroupControl14.Text = "GroupControl1"
        '
        'txtMantPVN
        '
        Me.txtMantPVN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVN.Location = New System.Drawing.Point(193, 6)
        Me.txtMantPVN.Name = "txtMantPVN"
        Me.txtMantPVN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVN.Size = New System.Drawing.Size(128, 20)
        Me.txtMantPVN.TabIndex = 1
        Me.txtMantPVN.TabStop = False
        '
        'lbPVPV
        '
        Me.lbPVPV.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPVPV.Appearance.Options.UseFont = True
        Me.lbPVPV.Location = New System.Drawing.Point(5, 9)
        Me.lbPVPV.Name = "lbPVPV"
        Me.lbPVPV.Size = New System.Drawing.Size(105, 13)
        Me.lbPVPV.TabIndex = 0
        Me.lbPVPV.Text = "Nº Punto de Venta:"
        '
        'btnMantPVGuardarSinMapa
        '
        Me.btnMantPVGuardarSinMapa.Location = New System.Drawing.Point(10, 452)
        Me.btnMantPVGuardarSinMapa.Name = "btnMantPVGuardarSinMapa"
        Me.btnMantPVGuardarSinMapa.Size = New System.Drawing.Size(107, 23)
        Me.btnMantPVGuardarSinMapa.TabIndex = 13
        Me.btnMantPVGuardarSinMapa.Text = "Guardar sin mapa"
        '
        'GroupControl15
        '
        Me.GroupControl15.Controls.Add(Me.txtMantPVFax)
        Me.GroupControl15.Controls.Add(Me.LabelControl15)
        Me.GroupControl15.Location = New System.Drawing.Point(184, 414)
        Me.GroupControl15.Name = "GroupControl15"
        Me.GroupControl15.ShowCaption = False
        Me.GroupControl15.Size = New System.Drawing.Size(154, 31)
        Me.GroupControl15.TabIndex = 10
        Me.GroupControl15.Text = "GroupControl1"
        '
        'txtMantPVFax
        '
        Me.txtMantPVFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVFax.Location = New System.Drawing.Point(65, 6)
        Me.txtMantPVFax.Name = "txtMantPVFax"
        Me.txtMantPVFax.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVFax.Size = New System.Drawing.Size(82, 20)
        Me.txtMantPVFax.TabIndex = 0
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl15.TabIndex = 2
        Me.LabelControl15.Text = "Fax:"
        '
        'GroupControl16
        '
        Me.GroupControl16.Controls.Add(Me.txtMantPVTel)
        Me.GroupControl16.Controls.Add(Me.LabelControl16)
        Me.GroupControl16.Location = New System.Drawing.Point(10, 414)
        Me.GroupControl16.Name = "GroupControl16"
        Me.GroupControl16.ShowCaption = False
        Me.GroupControl16.Size = New System.Drawing.Size(168, 31)
        Me.GroupControl16.TabIndex = 9
        Me.GroupControl16.Text = "GroupControl1"
        '
        'txtMantPVTel
        '
        Me.txtMantPVTel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVTel.Location = New System.Drawing.Point(83, 6)
        Me.txtMantPVTel.Name = "txtMantPVTel"
        Me.txtMantPVTel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVTel.Size = New System.Drawing.Size(78, 20)
        Me.txtMantPVTel.TabIndex = 9
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl16.TabIndex = 2
        Me.LabelControl16.Text = "Teléfono:"
        '
        'GroupControl17
        '
        Me.GroupControl17.Controls.Add(Me.txtMantPVMail)
        Me.GroupControl17.Controls.Add(Me.LabelControl17)
        Me.GroupControl17.Location = New System.Drawing.Point(10, 377)
        Me.GroupControl17.Name = "GroupControl17"
        Me.GroupControl17.ShowCaption = False
        Me.GroupControl17.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl17.TabIndex = 8
        Me.GroupControl17.Text = "GroupControl1"
        '
        'txtMantPVMail
        '
        Me.txtMantPVMail.Location = New System.Drawing.Point(83, 6)
        Me.txtMantPVMail.Name = "txtMantPVMail"
        Me.txtMantPVMail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVMail.Size = New System.Drawing.Size(238, 20)
        Me.txtMantPVMail.TabIndex = 8
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(34, 13)
        Me.LabelControl17.TabIndex = 2
        Me.LabelControl17.Text = "email:"
        '
        'GroupControl18
        '
        Me.GroupControl18.Controls.Add(Me.txtMantPVContacto)
        Me.GroupControl18.Controls.Add(Me.LabelControl18)
        Me.GroupControl18.Location = New System.Drawing.Point(10, 342)
        Me.GroupControl18.Name = "GroupControl18"
        Me.GroupControl18.ShowCaption = False
        Me.GroupControl18.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl18.TabIndex = 7
        Me.GroupControl18.Text = "GroupControl1"
        '
        'txtMantPVContacto
        '
        Me.txtMantPVContacto.Location = New System.Drawing.Point(83, 6)
        Me.txtMantPVContacto.Name = "txtMantPVContacto"
        Me.txtMantPVContacto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVContacto.Size = New System.Drawing.Size(238, 20)
        Me.txtMantPVContacto.TabIndex = 7
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl18.TabIndex = 2
        Me.LabelControl18.Text = "Contacto:"
        '
        'GroupControl19
        '
        Me.GroupControl19.Controls.Add(Me.txtMantPVDireccion)
        Me.GroupControl19.Controls.Add(Me.LabelControl19)
        Me.GroupControl19.Location = New System.Drawing.Point(10, 278)
        Me.GroupControl19.Name = "GroupControl19"
        Me.GroupControl19.ShowCaption = False
        Me.GroupControl19.Size = New System.Drawing.Size(328, 58)
        Me.GroupControl19.TabIndex = 6
        Me.GroupControl19.Text = "GroupControl1"
        '
        'txtMantPVDireccion
        '
        Me.txtMantPVDireccion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVDireccion.Location = New System.Drawing.Point(83, 8)
        Me.txtMantPVDireccion.Name = "txtMantPVDireccion"
        Me.txtMantPVDireccion.Size = New System.Drawing.Size(238, 42)
        Me.txtMantPVDireccion.TabIndex = 6
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl19.TabIndex = 2
        Me.LabelControl19.Text = "Dirección:"
        '
        'GroupControl20
        '
        Me.GroupControl20.Controls.Add(Me.cmbMantPVCP)
        Me.GroupControl20.Controls.Add(Me.LabelControl20)
        Me.GroupControl20.Location = New System.Drawing.Point(10, 241)
        Me.GroupControl20.Name = "GroupControl20"
        Me.GroupControl20.ShowCaption = False
        Me.GroupControl20.Size = New System.Drawing.Size(168, 31)
        Me.GroupControl20.TabIndex = 5
        Me.GroupControl20.Text = "GroupControl1"
        '
        'cmbMantPVCP
        '
        Me.cmbMantPVCP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMantPVCP.EditValue = ""
        Me.cmbMantPVCP.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantPVCP.Name = "cmbMantPVCP"
        Me.cmbMantPVCP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantPVCP.Properties.NullText = ""
        Me.cmbMantPVCP.Size = New System.Drawing.Size(78, 20)
        Me.cmbMantPVCP.TabIndex = 5
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(17, 13)
        Me.LabelControl20.TabIndex = 2
        Me.LabelControl20.Text = "CP:"
        '
        'GroupControl21
        '
        Me.GroupControl21.Controls.Add(Me.cmbMantPVLocalidad)
        Me.GroupControl21.Controls.Add(Me.LabelControl21)
        Me.GroupControl21.Location = New System.Drawing.Point(10, 204)
        Me.GroupControl21.Name = "GroupControl21"
        Me.GroupControl21.ShowCaption = False
        Me.GroupControl21.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl21.TabIndex = 4
        Me.GroupControl21.Text = "GroupControl1"
        '
        'cmbMantPVLocalidad
        '
        Me.cmbMantPVLocalidad.EditValue = ""
        Me.cmbMantPVLocalidad.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantPVLocalidad.Name = "cmbMantPVLocalidad"
        Me.cmbMantPVLocalidad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantPVLocalidad.Properties.NullText = ""
        Me.cmbMantPVLocalidad.Size = New System.Drawing.Size(238, 20)
        Me.cmbMantPVLocalidad.TabIndex = 4
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl21.TabIndex = 2
        Me.LabelControl21.Text = "Localidad:"
        '
        'GroupControl22
        '
        Me.GroupControl22.Controls.Add(Me.cmbMantPVProvincia)
        Me.GroupControl22.Controls.Add(Me.LabelControl22)
        Me.GroupControl22.Location = New System.Drawing.Point(10, 167)
        Me.GroupControl22.Name = "GroupControl22"
        Me.GroupControl22.ShowCaption = False
        Me.GroupControl22.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl22.TabIndex = 3
        Me.GroupControl22.Text = "GroupControl1"
        '
        'cmbMantPVProvincia
        '
        Me.cmbMantPVProvincia.EditValue = ""
        Me.cmbMantPVProvincia.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantPVProvincia.Name = "cmbMantPVProvincia"
        Me.cmbMantPVProvincia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantPVProvincia.Properties.NullText = ""
        Me.cmbMantPVProvincia.Size = New System.Drawing.Size(238, 20)
        Me.cmbMantPVProvincia.TabIndex = 3
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl22.TabIndex = 0
        Me.LabelControl22.Text = "Provincia:"
        '
        'GroupControl23
        '
        Me.GroupControl23.Controls.Add(Me.txtMantPVConcesN)
        Me.GroupControl23.Controls.Add(Me.lbPVCon)
        Me.GroupControl23.Location = New System.Drawing.Point(229, 25)
        Me.GroupControl23.Name = "GroupControl23"
        Me.GroupControl23.ShowCaption = False
        Me.GroupControl23.Size = New System.Drawing.Size(109, 31)
        Me.GroupControl23.TabIndex = 1
        Me.GroupControl23.Text = "GroupControl23"
        '
        'txtMantPVConcesN
        '
        Me.txtMantPVConcesN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVConcesN.Location = New System.Drawing.Point(87, 6)
        Me.txtMantPVConcesN.Name = "txtMantPVConcesN"
        Me.txtMantPVConcesN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVConcesN.Size = New System.Drawing.Size(15, 20)
        Me.txtMantPVConcesN.TabIndex = 1
        '
        'lbPVCon
        '
        Me.lbPVCon.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPVCon.Appearance.Options.UseFont = True
        Me.lbPVCon.Location = New System.Drawing.Point(5, 9)
        Me.lbPVCon.Name = "lbPVCon"
        Me.lbPVCon.Size = New System.Drawing.Size(76, 13)
        Me.lbPVCon.TabIndex = 0
        Me.lbPVCon.Text = "Nº Concesión:"
        '
        'btnMantPVAceptar
        '
        Me.btnMantPVAceptar.Location = New System.Drawing.Point(274, 452)
        Me.btnMantPVAceptar.Name = "btnMantPVAceptar"
        Me.btnMantPVAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantPVAceptar.TabIndex = 11
        Me.btnMantPVAceptar.Text = "Aceptar"
        '
        'btnMantPVCancelar
        '
        Me.btnMantPVCancelar.Location = New System.Drawing.Point(203, 452)
        Me.btnMantPVCancelar.Name = "btnMantPVCancelar"
        Me.btnMantPVCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantPVCancelar.TabIndex = 12
        Me.btnMantPVCancelar.Text = "Cancelar"
        '
        'GroupControl24
        '
        Me.GroupControl24.Controls.Add(Me.txtMantPVNombre)
        Me.GroupControl24.Controls.Add(Me.LabelControl24)
        Me.GroupControl24.Location = New System.Drawing.Point(10, 130)
        Me.GroupControl24.Name = "GroupControl24"
        Me.GroupControl24.ShowCaption = False
        Me.GroupControl24.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl24.TabIndex = 2
        Me.GroupControl24.Text = "GroupControl1"
        '
        'txtMantPVNombre
        '
        Me.txtMantPVNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantPVNombre.Name = "txtMantPVNombre"
        Me.txtMantPVNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVNombre.Size = New System.Drawing.Size(238, 20)
        Me.txtMantPVNombre.TabIndex = 2
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl24.TabIndex = 0
        Me.LabelControl24.Text = "Nombre:"
        '
        'GroupControl25
        '
        Me.GroupControl25.Controls.Add(Me.txtMantPVZona)
        Me.GroupControl25.Controls.Add(Me.lbPVZona)
        Me.GroupControl25.Location = New System.Drawing.Point(140, 25)
        Me.GroupControl25.Name = "GroupControl25"
        Me.GroupControl25.ShowCaption = False
        Me.GroupControl25.Size = New System.Drawing.Size(88, 31)
        Me.GroupControl25.TabIndex = 0
        Me.GroupControl25.Text = "GroupControl1"
        '
        'txtMantPVZona
        '
        Me.txtMantPVZona.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantPVZona.Location = New System.Drawing.Point(43, 6)
        Me.txtMantPVZona.Name = "txtMantPVZona"
        Me.txtMantPVZona.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantPVZona.Size = New System.Drawing.Size(40, 20)
        Me.txtMantPVZona.TabIndex = 1
        Me.txtMantPVZona.TabStop = False
        '
        'lbPVZona
        '
        Me.lbPVZona.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPVZona.Appearance.Options.UseFont = True
        Me.lbPVZona.Location = New System.Drawing.Point(5, 9)
        Me.lbPVZona.Name = "lbPVZona"
        Me.lbPVZona.Size = New System.Drawing.Size(31, 13)
        Me.lbPVZona.TabIndex = 0
        Me.lbPVZona.Text = "Zona:"
        '
        'GC_Concesiones
        '
        Me.GC_Concesiones.Controls.Add(Me.GroupControl33)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl28)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl26)
        Me.GC_Concesiones.Controls.Add(Me.btnMantConcesGuardarSinMapa)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl13)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl12)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl11)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl10)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl9)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl8)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl7)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl4)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl1)
        Me.GC_Concesiones.Controls.Add(Me.btnMantConcesAceptar)
        Me.GC_Concesiones.Controls.Add(Me.btnMantConcesCancelar)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl5)
        Me.GC_Concesiones.Controls.Add(Me.GroupControl6)
        Me.GC_Concesiones.Location = New System.Drawing.Point(231, 10)
        Me.GC_Concesiones.Name = "GC_Concesiones"
        Me.GC_Concesiones.Size = New System.Drawing.Size(350, 460)
        Me.GC_Concesiones.TabIndex = 130
        Me.GC_Concesiones.Text = "Insertar Concesión..."
        Me.GC_Concesiones.Visible = False
        '
        'GroupControl33
        '
        Me.GroupControl33.Controls.Add(Me.txtMantConcesAM)
        Me.GroupControl33.Controls.Add(Me.lbConcesionAM)
        Me.GroupControl33.Location = New System.Drawing.Point(10, 32)
        Me.GroupControl33.Name = "GroupControl33"
        Me.GroupControl33.ShowCaption = False
        Me.GroupControl33.Size = New System.Drawing.Size(118, 31)
        Me.GroupControl33.TabIndex = 17
        Me.GroupControl33.Text = "GroupControl1"
        '
        'txtMantConcesAM
        '
        Me.txtMantConcesAM.Location = New System.Drawing.Point(83, 6)
        Me.txtMantConcesAM.Name = "txtMantConcesAM"
        Me.txtMantConcesAM.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesAM.Size = New System.Drawing.Size(25, 20)
        Me.txtMantConcesAM.TabIndex = 1
        '
        'lbConcesionAM
        '
        Me.lbConcesionAM.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbConcesionAM.Appearance.Options.UseFont = True
        Me.lbConcesionAM.Location = New System.Drawing.Point(5, 9)
        Me.lbConcesionAM.Name = "lbConcesionAM"
        Me.lbConcesionAM.Size = New System.Drawing.Size(69, 13)
        Me.lbConcesionAM.TabIndex = 2
        Me.lbConcesionAM.Text = "Ar.Manager:"
        '
        'GroupControl28
        '
        Me.GroupControl28.Controls.Add(Me.checkOpenPoint)
        Me.GroupControl28.Controls.Add(Me.LabelControl28)
        Me.GroupControl28.Location = New System.Drawing.Point(229, 217)
        Me.GroupControl28.Name = "GroupControl28"
        Me.GroupControl28.ShowCaption = False
        Me.GroupControl28.Size = New System.Drawing.Size(109, 31)
        Me.GroupControl28.TabIndex = 0
        Me.GroupControl28.Text = "GroupControl1"
        '
        'checkOpenPoint
        '
        Me.checkOpenPoint.Location = New System.Drawing.Point(85, 6)
        Me.checkOpenPoint.MenuManager = Me.BarManager1
        Me.checkOpenPoint.Name = "checkOpenPoint"
        Me.checkOpenPoint.Properties.Caption = "CheckEdit1"
        Me.checkOpenPoint.Size = New System.Drawing.Size(16, 19)
        Me.checkOpenPoint.TabIndex = 9
        Me.checkOpenPoint.ToolTip = "Concesión open point si está marcado."
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl28.TabIndex = 0
        Me.LabelControl28.Text = "Open Point:"
        Me.LabelControl28.ToolTip = "Concesión simulada para definir una zona sin cobertura."
        '
        'GroupControl26
        '
        Me.GroupControl26.Controls.Add(Me.txtMantConcesCod)
        Me.GroupControl26.Controls.Add(Me.lbConcesionCodCon)
        Me.GroupControl26.Location = New System.Drawing.Point(10, 69)
        Me.GroupControl26.Name = "GroupControl26"
        Me.GroupControl26.ShowCaption = False
        Me.GroupControl26.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl26.TabIndex = 0
        Me.GroupControl26.Text = "GroupControl26"
        '
        'txtMantConcesCod
        '
        Me.txtMantConcesCod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantConcesCod.Location = New System.Drawing.Point(112, 6)
        Me.txtMantConcesCod.Name = "txtMantConcesCod"
        Me.txtMantConcesCod.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesCod.Size = New System.Drawing.Size(209, 20)
        Me.txtMantConcesCod.TabIndex = 3
        '
        'lbConcesionCodCon
        '
        Me.lbConcesionCodCon.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbConcesionCodCon.Appearance.Options.UseFont = True
        Me.lbConcesionCodCon.Location = New System.Drawing.Point(5, 9)
        Me.lbConcesionCodCon.Name = "lbConcesionCodCon"
        Me.lbConcesionCodCon.Size = New System.Drawing.Size(101, 13)
        Me.lbConcesionCodCon.TabIndex = 0
        Me.lbConcesionCodCon.Text = "Código Concesión:"
        '
        'btnMantConcesGuardarSinMapa
        '
        Me.btnMantConcesGuardarSinMapa.Location = New System.Drawing.Point(10, 428)
        Me.btnMantConcesGuardarSinMapa.Name = "btnMantConcesGuardarSinMapa"
        Me.btnMantConcesGuardarSinMapa.Size = New System.Drawing.Size(107, 23)
        Me.btnMantConcesGuardarSinMapa.TabIndex = 16
        Me.btnMantConcesGuardarSinMapa.Text = "Guardar sin mapa"
        '
        'GroupControl13
        '
        Me.GroupControl13.Controls.Add(Me.txtMantConcesFax)
        Me.GroupControl13.Controls.Add(Me.LabelControl13)
        Me.GroupControl13.Controls.Add(Me.GC_Exp_Imp)
        Me.GroupControl13.Location = New System.Drawing.Point(184, 390)
        Me.GroupControl13.Name = "GroupControl13"
        Me.GroupControl13.ShowCaption = False
        Me.GroupControl13.Size = New System.Drawing.Size(154, 31)
        Me.GroupControl13.TabIndex = 0
        Me.GroupControl13.Text = "GroupControl1"
        '
        'txtMantConcesFax
        '
        Me.txtMantConcesFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantConcesFax.Location = New System.Drawing.Point(65, 6)
        Me.txtMantConcesFax.Name = "txtMantConcesFax"
        Me.txtMantConcesFax.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesFax.Size = New System.Drawing.Size(82, 20)
        Me.txtMantConcesFax.TabIndex = 13
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl13.TabIndex = 0
        Me.LabelControl13.Text = "Fax:"
        '
        'GC_Exp_Imp
        '
        Me.GC_Exp_Imp.Controls.Add(Me.btnMantExpImpBuscar)
        Me.GC_Exp_Imp.Controls.Add(Me.btnMantExpImpCancelar)
        Me.GC_Exp_Imp.Controls.Add(Me.btnMantExpImpImportar)
        Me.GC_Exp_Imp.Controls.Add(Me.btnMantExpImpExportar)
        Me.GC_Exp_Imp.Controls.Add(Me.Dev_Pb)
        Me.GC_Exp_Imp.Controls.Add(Me.Dev_Cont3)
        Me.GC_Exp_Imp.Location = New System.Drawing.Point(146, 30)
        Me.GC_Exp_Imp.Name = "GC_Exp_Imp"
        Me.GC_Exp_Imp.Size = New System.Drawing.Size(348, 145)
        Me.GC_Exp_Imp.TabIndex = 126
        Me.GC_Exp_Imp.Text = "Exportar / Importar"
        Me.GC_Exp_Imp.Visible = False
        '
        'btnMantExpImpBuscar
        '
        Me.btnMantExpImpBuscar.Location = New System.Drawing.Point(205, 112)
        Me.btnMantExpImpBuscar.Name = "btnMantExpImpBuscar"
        Me.btnMantExpImpBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantExpImpBuscar.TabIndex = 2
        Me.btnMantExpImpBuscar.Text = "Buscar..."
        '
        'btnMantExpImpCancelar
        '
        Me.btnMantExpImpCancelar.Location = New System.Drawing.Point(135, 112)
        Me.btnMantExpImpCancelar.Name = "btnMantExpImpCancelar"
        Me.btnMantExpImpCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantExpImpCancelar.TabIndex = 4
        Me.btnMantExpImpCancelar.Text = "Cancelar"
        '
        'btnMantExpImpImportar
        '
        Me.btnMantExpImpImportar.Location = New System.Drawing.Point(275, 112)
        Me.btnMantExpImpImportar.Name = "btnMantExpImpImportar"
        Me.btnMantExpImpImportar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantExpImpImportar.TabIndex = 3
        Me.btnMantExpImpImportar.Text = "Importar"
        '
        'btnMantExpImpExportar
        '
        Me.btnMantExpImpExportar.Location = New System.Drawing.Point(275, 112)
        Me.btnMantExpImpExportar.Name = "btnMantExpImpExportar"
        Me.btnMantExpImpExportar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantExpImpExportar.TabIndex = 7
        Me.btnMantExpImpExportar.Text = "Exportar"
        '
        'Dev_Pb
        '
        Me.Dev_Pb.Location = New System.Drawing.Point(6, 89)
        Me.Dev_Pb.Name = "Dev_Pb"
    End Sub

End Class
End Namespace
