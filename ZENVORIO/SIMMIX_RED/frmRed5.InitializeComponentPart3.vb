Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports SIMMIX_COBERTURAS.UTILIDADES
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTab

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

#Region "APARIENCIA MANTENIMIENTO (PARTE 3) "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.Dev_Pb.Size = New System.Drawing.Size(333, 18)
        Me.Dev_Pb.TabIndex = 6
        Me.Dev_Pb.Visible = False
        Me.Dev_Cont3.Controls.Add(Me.txtMantExpImpRuta)
        Me.Dev_Cont3.Controls.Add(Me.Dev_lblGb2Ruta)
        Me.Dev_Cont3.Location = New System.Drawing.Point(6, 31)
        Me.Dev_Cont3.Name = "Dev_Cont3"
        Me.Dev_Cont3.ShowCaption = False
        Me.Dev_Cont3.Size = New System.Drawing.Size(333, 60)
        Me.Dev_Cont3.TabIndex = 1
        Me.Dev_Cont3.Text = "GroupControl1"
        Me.txtMantExpImpRuta.Location = New System.Drawing.Point(5, 32)
        Me.txtMantExpImpRuta.Name = "txtMantExpImpRuta"
        Me.txtMantExpImpRuta.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantExpImpRuta.Size = New System.Drawing.Size(323, 20)
        Me.txtMantExpImpRuta.TabIndex = 1
        Me.Dev_lblGb2Ruta.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb2Ruta.Appearance.Options.UseFont = True
        Me.Dev_lblGb2Ruta.Location = New System.Drawing.Point(5, 9)
        Me.Dev_lblGb2Ruta.Name = "Dev_lblGb2Ruta"
        Me.Dev_lblGb2Ruta.Size = New System.Drawing.Size(92, 13)
        Me.Dev_lblGb2Ruta.TabIndex = 2
        Me.Dev_lblGb2Ruta.Text = "Ruta del fichero:"
        ' 
        ' GroupControl12
        ' 
        Me.GroupControl12.Controls.Add(Me.txtMantConcesTelefono)
        Me.GroupControl12.Controls.Add(Me.LabelControl12)
        Me.GroupControl12.Location = New System.Drawing.Point(10, 390)
        Me.GroupControl12.Name = "GroupControl12"
        Me.GroupControl12.ShowCaption = False
        Me.GroupControl12.Size = New System.Drawing.Size(168, 31)
        Me.GroupControl12.TabIndex = 0
        Me.GroupControl12.Text = "GroupControl1"
        ' 
        ' txtMantConcesTelefono
        ' 
        Me.txtMantConcesTelefono.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMantConcesTelefono.Location = New System.Drawing.Point(83, 6)
        Me.txtMantConcesTelefono.Name = "txtMantConcesTelefono"
        Me.txtMantConcesTelefono.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesTelefono.Size = New System.Drawing.Size(78, 20)
        Me.txtMantConcesTelefono.TabIndex = 12
        ' 
        ' LabelControl12
        ' 
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl12.TabIndex = 0
        Me.LabelControl12.Text = "Teléfono:"
        ' 
        ' GroupControl11
        ' 
        Me.GroupControl11.Controls.Add(Me.txtMantConcesMail)
        Me.GroupControl11.Controls.Add(Me.LabelControl11)
        Me.GroupControl11.Location = New System.Drawing.Point(10, 353)
        Me.GroupControl11.Name = "GroupControl11"
        Me.GroupControl11.ShowCaption = False
        Me.GroupControl11.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl11.TabIndex = 0
        Me.GroupControl11.Text = "GroupControl1"
        ' 
        ' txtMantConcesMail
        ' 
        Me.txtMantConcesMail.Location = New System.Drawing.Point(83, 6)
        Me.txtMantConcesMail.Name = "txtMantConcesMail"
        Me.txtMantConcesMail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesMail.Size = New System.Drawing.Size(238, 20)
        Me.txtMantConcesMail.TabIndex = 11
        ' 
        ' LabelControl11
        ' 
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(34, 13)
        Me.LabelControl11.TabIndex = 0
        Me.LabelControl11.Text = "email:"
        ' 
        ' GroupControl10
        ' 
        Me.GroupControl10.Controls.Add(Me.txtMantConcesContacto)
        Me.GroupControl10.Controls.Add(Me.LabelControl10)
        Me.GroupControl10.Location = New System.Drawing.Point(10, 318)
        Me.GroupControl10.Name = "GroupControl10"
        Me.GroupControl10.ShowCaption = False
        Me.GroupControl10.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl10.TabIndex = 0
        Me.GroupControl10.Text = "GroupControl1"
        ' 
        ' txtMantConcesContacto
        ' 
        Me.txtMantConcesContacto.Location = New System.Drawing.Point(83, 6)
        Me.txtMantConcesContacto.Name = "txtMantConcesContacto"
        Me.txtMantConcesContacto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesContacto.Size = New System.Drawing.Size(238, 20)
        Me.txtMantConcesContacto.TabIndex = 10
        ' 
        ' LabelControl10
        ' 
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl10.TabIndex = 0
        Me.LabelControl10.Text = "Contacto:"
        ' 
        ' GroupControl9
        ' 
        Me.GroupControl9.Controls.Add(Me.txtMantConcesDireccion)
        Me.GroupControl9.Controls.Add(Me.LabelControl9)
        Me.GroupControl9.Location = New System.Drawing.Point(10, 254)
        Me.GroupControl9.Name = "GroupControl9"
        Me.GroupControl9.ShowCaption = False
        Me.GroupControl9.Size = New System.Drawing.Size(328, 58)
        Me.GroupControl9.TabIndex = 0
        Me.GroupControl9.Text = "GroupControl1"
        ' 
        ' txtMantConcesDireccion
        ' 
        Me.txtMantConcesDireccion.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMantConcesDireccion.Location = New System.Drawing.Point(83, 8)
        Me.txtMantConcesDireccion.Name = "txtMantConcesDireccion"
        Me.txtMantConcesDireccion.Size = New System.Drawing.Size(238, 42)
        Me.txtMantConcesDireccion.TabIndex = 9
        ' 
        ' LabelControl9
        ' 
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl9.TabIndex = 0
        Me.LabelControl9.Text = "Dirección:"
        ' 
        ' GroupControl8
        ' 
        Me.GroupControl8.Controls.Add(Me.cmbMantConcesCP)
        Me.GroupControl8.Controls.Add(Me.LabelControl8)
        Me.GroupControl8.Location = New System.Drawing.Point(10, 217)
        Me.GroupControl8.Name = "GroupControl8"
        Me.GroupControl8.ShowCaption = False
        Me.GroupControl8.Size = New System.Drawing.Size(168, 31)
        Me.GroupControl8.TabIndex = 0
        Me.GroupControl8.Text = "GroupControl1"
        ' 
        ' cmbMantConcesCP
        ' 
        Me.cmbMantConcesCP.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cmbMantConcesCP.EditValue = ""
        Me.cmbMantConcesCP.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantConcesCP.Name = "cmbMantConcesCP"
        Me.cmbMantConcesCP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantConcesCP.Properties.NullText = ""
        Me.cmbMantConcesCP.Size = New System.Drawing.Size(78, 20)
        Me.cmbMantConcesCP.TabIndex = 7
        ' 
        ' LabelControl8
        ' 
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(17, 13)
        Me.LabelControl8.TabIndex = 0
        Me.LabelControl8.Text = "CP:"
        ' 
        ' GroupControl7
        ' 
        Me.GroupControl7.Controls.Add(Me.cmbMantConcesLocalidad)
        Me.GroupControl7.Controls.Add(Me.LabelControl7)
        Me.GroupControl7.Location = New System.Drawing.Point(10, 180)
        Me.GroupControl7.Name = "GroupControl7"
        Me.GroupControl7.ShowCaption = False
        Me.GroupControl7.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl7.TabIndex = 0
        Me.GroupControl7.Text = "GroupControl1"
        ' 
        ' cmbMantConcesLocalidad
        ' 
        Me.cmbMantConcesLocalidad.EditValue = ""
        Me.cmbMantConcesLocalidad.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantConcesLocalidad.Name = "cmbMantConcesLocalidad"
        Me.cmbMantConcesLocalidad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantConcesLocalidad.Properties.NullText = ""
        Me.cmbMantConcesLocalidad.Size = New System.Drawing.Size(238, 20)
        Me.cmbMantConcesLocalidad.TabIndex = 6
        ' 
        ' LabelControl7
        ' 
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl7.TabIndex = 0
        Me.LabelControl7.Text = "Localidad:"
        ' 
        ' GroupControl4
        ' 
        Me.GroupControl4.Controls.Add(Me.cmbMantConcesProvincia)
        Me.GroupControl4.Controls.Add(Me.LabelControl6)
        Me.GroupControl4.Location = New System.Drawing.Point(10, 143)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.ShowCaption = False
        Me.GroupControl4.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl4.TabIndex = 0
        Me.GroupControl4.Text = "GroupControl1"
        ' 
        ' cmbMantConcesProvincia
        ' 
        Me.cmbMantConcesProvincia.EditValue = ""
        Me.cmbMantConcesProvincia.Location = New System.Drawing.Point(83, 5)
        Me.cmbMantConcesProvincia.Name = "cmbMantConcesProvincia"
        Me.cmbMantConcesProvincia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMantConcesProvincia.Properties.NullText = ""
        Me.cmbMantConcesProvincia.Size = New System.Drawing.Size(238, 20)
        Me.cmbMantConcesProvincia.TabIndex = 5
        ' 
        ' LabelControl6
        ' 
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = "Provincia:"
        ' 
        ' GroupControl1
        ' 
        Me.GroupControl1.Controls.Add(Me.txtMantConcesN)
        Me.GroupControl1.Controls.Add(Me.lbConcesionCon)
        Me.GroupControl1.Location = New System.Drawing.Point(218, 31)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(120, 31)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        ' 
        ' txtMantConcesN
        ' 
        Me.txtMantConcesN.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMantConcesN.Location = New System.Drawing.Point(87, 6)
        Me.txtMantConcesN.Name = "txtMantConcesN"
        Me.txtMantConcesN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesN.Size = New System.Drawing.Size(26, 20)
        Me.txtMantConcesN.TabIndex = 2
        ' 
        ' lbConcesionCon
        ' 
        Me.lbConcesionCon.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbConcesionCon.Appearance.Options.UseFont = True
        Me.lbConcesionCon.Location = New System.Drawing.Point(5, 9)
        Me.lbConcesionCon.Name = "lbConcesionCon"
        Me.lbConcesionCon.Size = New System.Drawing.Size(76, 13)
        Me.lbConcesionCon.TabIndex = 0
        Me.lbConcesionCon.Text = "Nº Concesión:"
        ' 
        ' btnMantConcesAceptar
        ' 
        Me.btnMantConcesAceptar.Location = New System.Drawing.Point(274, 428)
        Me.btnMantConcesAceptar.Name = "btnMantConcesAceptar"
        Me.btnMantConcesAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantConcesAceptar.TabIndex = 14
        Me.btnMantConcesAceptar.Text = "Aceptar"
        ' 
        ' btnMantConcesCancelar
        ' 
        Me.btnMantConcesCancelar.Location = New System.Drawing.Point(203, 428)
        Me.btnMantConcesCancelar.Name = "btnMantConcesCancelar"
        Me.btnMantConcesCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantConcesCancelar.TabIndex = 15
        Me.btnMantConcesCancelar.Text = "Cancelar"
        ' 
        ' GroupControl5
        ' 
        Me.GroupControl5.Controls.Add(Me.txtMantConcesNombre)
        Me.GroupControl5.Controls.Add(Me.LabelControl3)
        Me.GroupControl5.Location = New System.Drawing.Point(10, 106)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.ShowCaption = False
        Me.GroupControl5.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl5.TabIndex = 0
        Me.GroupControl5.Text = "GroupControl1"
        ' 
        ' txtMantConcesNombre
        ' 
        Me.txtMantConcesNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantConcesNombre.Name = "txtMantConcesNombre"
        Me.txtMantConcesNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesNombre.Size = New System.Drawing.Size(238, 20)
        Me.txtMantConcesNombre.TabIndex = 4
        ' 
        ' LabelControl3
        ' 
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Nombre:"
        ' 
        ' GroupControl6
        ' 
        Me.GroupControl6.Controls.Add(Me.txtMantConcesZona)
        Me.GroupControl6.Controls.Add(Me.lbConcesionZona)
        Me.GroupControl6.Location = New System.Drawing.Point(134, 31)
        Me.GroupControl6.Name = "GroupControl6"
        Me.GroupControl6.ShowCaption = False
        Me.GroupControl6.Size = New System.Drawing.Size(78, 31)
        Me.GroupControl6.TabIndex = 0
        Me.GroupControl6.Text = "GroupControl1"
        ' 
        ' txtMantConcesZona
        ' 
        Me.txtMantConcesZona.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMantConcesZona.Location = New System.Drawing.Point(42, 7)
        Me.txtMantConcesZona.Name = "txtMantConcesZona"
        Me.txtMantConcesZona.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantConcesZona.Size = New System.Drawing.Size(31, 20)
        Me.txtMantConcesZona.TabIndex = 1
        Me.txtMantConcesZona.TabStop = False
        ' 
        ' lbConcesionZona
        ' 
        Me.lbConcesionZona.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbConcesionZona.Appearance.Options.UseFont = True
        Me.lbConcesionZona.Location = New System.Drawing.Point(5, 9)
        Me.lbConcesionZona.Name = "lbConcesionZona"
        Me.lbConcesionZona.Size = New System.Drawing.Size(31, 13)
        Me.lbConcesionZona.TabIndex = 0
        Me.lbConcesionZona.Text = "Zona:"
        ' 
        ' GC_AM
        ' 
        Me.GC_AM.Controls.Add(Me.btnMantAMAceptar)
        Me.GC_AM.Controls.Add(Me.btnMantAMCancelar)
        Me.GC_AM.Controls.Add(Me.GroupControl30)
        Me.GC_AM.Controls.Add(Me.GroupControl31)
        Me.GC_AM.Location = New System.Drawing.Point(597, 522)
        Me.GC_AM.Name = "GC_AM"
        Me.GC_AM.Size = New System.Drawing.Size(348, 168)
        Me.GC_AM.TabIndex = 136
        Me.GC_AM.Text = "Insertar Area Manager..."
        Me.GC_AM.Visible = False
        ' 
        ' btnMantAMAceptar
        ' 
        Me.btnMantAMAceptar.Location = New System.Drawing.Point(274, 132)
        Me.btnMantAMAceptar.Name = "btnMantAMAceptar"
        Me.btnMantAMAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantAMAceptar.TabIndex = 3
        Me.btnMantAMAceptar.Text = "Aceptar"
        ' 
        ' btnMantAMCancelar
        ' 
        Me.btnMantAMCancelar.Location = New System.Drawing.Point(204, 132)
        Me.btnMantAMCancelar.Name = "btnMantAMCancelar"
        Me.btnMantAMCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantAMCancelar.TabIndex = 4
        Me.btnMantAMCancelar.Text = "Cancelar"
        ' 
        ' GroupControl30
        ' 
        Me.GroupControl30.Controls.Add(Me.txtMantAMNombre)
        Me.GroupControl30.Controls.Add(Me.LabelControl29)
        Me.GroupControl30.Location = New System.Drawing.Point(10, 81)
        Me.GroupControl30.Name = "GroupControl30"
        Me.GroupControl30.ShowCaption = False
        Me.GroupControl30.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl30.TabIndex = 1
        Me.GroupControl30.Text = "GroupControl1"
        ' 
        ' txtMantAMNombre
        ' 
        Me.txtMantAMNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantAMNombre.Name = "txtMantAMNombre"
        Me.txtMantAMNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantAMNombre.Size = New System.Drawing.Size(238, 20)
        Me.txtMantAMNombre.TabIndex = 2
        ' 
        ' LabelControl29
        ' 
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl29.TabIndex = 2
        Me.LabelControl29.Text = "Nombre:"
        ' 
        ' GroupControl31
        ' 
        Me.GroupControl31.Controls.Add(Me.txtMantAMN)
        Me.GroupControl31.Controls.Add(Me.lbAMAM)
        Me.GroupControl31.Location = New System.Drawing.Point(10, 44)
        Me.GroupControl31.Name = "GroupControl31"
        Me.GroupControl31.ShowCaption = False
        Me.GroupControl31.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl31.TabIndex = 0
        Me.GroupControl31.Text = "GroupControl1"
        ' 
        ' txtMantAMN
        ' 
        Me.txtMantAMN.Location = New System.Drawing.Point(123, 6)
        Me.txtMantAMN.Name = "txtMantAMN"
        Me.txtMantAMN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantAMN.Size = New System.Drawing.Size(198, 20)
        Me.txtMantAMN.TabIndex = 1
        ' 
        ' lbAMAM
        ' 
        Me.lbAMAM.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbAMAM.Appearance.Options.UseFont = True
        Me.lbAMAM.Location = New System.Drawing.Point(5, 9)
        Me.lbAMAM.Name = "lbAMAM"
        Me.lbAMAM.Size = New System.Drawing.Size(37, 13)
        Me.lbAMAM.TabIndex = 2
        Me.lbAMAM.Text = "Nº AM:"
        ' 
        ' GC_Zonas
        ' 
        Me.GC_Zonas.Controls.Add(Me.GroupControl29)
        Me.GC_Zonas.Controls.Add(Me.btnMantZonaAceptar)
        Me.GC_Zonas.Controls.Add(Me.btnMantZonaCancelar)
        Me.GC_Zonas.Controls.Add(Me.Dev_Cont2)
        Me.GC_Zonas.Controls.Add(Me.Dev_Cont1)
        Me.GC_Zonas.Location = New System.Drawing.Point(630, 476)
        Me.GC_Zonas.Name = "GC_Zonas"
        Me.GC_Zonas.Size = New System.Drawing.Size(348, 197)
        Me.GC_Zonas.TabIndex = 132
        Me.GC_Zonas.Text = "Insertar Zona..."
        Me.GC_Zonas.Visible = False
        ' 
        ' GroupControl29
        ' 
        Me.GroupControl29.Controls.Add(Me.txtMantZonaAM)
        Me.GroupControl29.Controls.Add(Me.lbZonaAM)
        Me.GroupControl29.Location = New System.Drawing.Point(15, 37)
        Me.GroupControl29.Name = "GroupControl29"
        Me.GroupControl29.ShowCaption = False
        Me.GroupControl29.Size = New System.Drawing.Size(137, 31)
        Me.GroupControl29.TabIndex = 5
        Me.GroupControl29.Text = "GroupControl1"
        ' 
        ' txtMantZonaAM
        ' 
        Me.txtMantZonaAM.Location = New System.Drawing.Point(83, 6)
        Me.txtMantZonaAM.Name = "txtMantZonaAM"
        Me.txtMantZonaAM.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantZonaAM.Size = New System.Drawing.Size(50, 20)
        Me.txtMantZonaAM.TabIndex = 1
        ' 
        ' lbZonaAM
        ' 
        Me.lbZonaAM.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbZonaAM.Appearance.Options.UseFont = True
        Me.lbZonaAM.Location = New System.Drawing.Point(5, 9)
        Me.lbZonaAM.Name = "lbZonaAM"
        Me.lbZonaAM.Size = New System.Drawing.Size(69, 13)
        Me.lbZonaAM.TabIndex = 2
        Me.lbZonaAM.Text = "Ar.Manager:"
        ' 
        ' btnMantZonaAceptar
        ' 
        Me.btnMantZonaAceptar.Location = New System.Drawing.Point(279, 169)
        Me.btnMantZonaAceptar.Name = "btnMantZonaAceptar"
        Me.btnMantZonaAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantZonaAceptar.TabIndex = 3
        Me.btnMantZonaAceptar.Text = "Aceptar"
        ' 
        ' btnMantZonaCancelar
        ' 
        Me.btnMantZonaCancelar.Location = New System.Drawing.Point(209, 169)
        Me.btnMantZonaCancelar.Name = "btnMantZonaCancelar"
        Me.btnMantZonaCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantZonaCancelar.TabIndex = 4
        Me.btnMantZonaCancelar.Text = "Cancelar"
        ' 
        ' Dev_Cont2
        ' 
        Me.Dev_Cont2.Controls.Add(Me.txtMantZonaNombre)
        Me.Dev_Cont2.Controls.Add(Me.Dev_lblGb1Nombre)
        Me.Dev_Cont2.Location = New System.Drawing.Point(15, 118)
        Me.Dev_Cont2.Name = "Dev_Cont2"
        Me.Dev_Cont2.ShowCaption = False
        Me.Dev_Cont2.Size = New System.Drawing.Size(328, 31)
        Me.Dev_Cont2.TabIndex = 1
        Me.Dev_Cont2.Text = "GroupControl1"
        ' 
        ' txtMantZonaNombre
        ' 
        Me.txtMantZonaNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantZonaNombre.Name = "txtMantZonaNombre"
        Me.txtMantZonaNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantZonaNombre.Size = New System.Drawing.Size(238, 20)
        Me.txtMantZonaNombre.TabIndex = 2
        ' 
        ' Dev_lblGb1Nombre
        ' 
        Me.Dev_lblGb1Nombre.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Dev_lblGb1Nombre.Appearance.Options.UseFont = True
        Me.Dev_lblGb1Nombre.Location = New System.Drawing.Point(5, 9)
        Me.Dev_lblGb1Nombre.Name = "Dev_lblGb1Nombre"
        Me.Dev_lblGb1Nombre.Size = New System.Drawing.Size(47, 13)
        Me.Dev_lblGb1Nombre.TabIndex = 2
        Me.Dev_lblGb1Nombre.Text = "Nombre:"
        ' 
        ' Dev_Cont1
        ' 
        Me.Dev_Cont1.Controls.Add(Me.txtMantZonaN)
        Me.Dev_Cont1.Controls.Add(Me.lbZonaZona)
        Me.Dev_Cont1.Location = New System.Drawing.Point(15, 81)
        Me.Dev_Cont1.Name = "Dev_Cont1"
        Me.Dev_Cont1.ShowCaption = False
        Me.Dev_Cont1.Size = New System.Drawing.Size(328, 31)
        Me.Dev_Cont1.TabIndex = 0
        Me.Dev_Cont1.Text = "GroupControl1"
        ' 
        ' txtMantZonaN
        ' 
        Me.txtMantZonaN.Location = New System.Drawing.Point(145, 6)
        Me.txtMantZonaN.Name = "txtMantZonaN"
        Me.txtMantZonaN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantZonaN.Size = New System.Drawing.Size(176, 20)
        Me.txtMantZonaN.TabIndex = 1
        ' 
        ' lbZonaZona
        ' 
        Me.lbZonaZona.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbZonaZona.Appearance.Options.UseFont = True
        Me.lbZonaZona.Location = New System.Drawing.Point(5, 9)
        Me.lbZonaZona.Name = "lbZonaZona"
        Me.lbZonaZona.Size = New System.Drawing.Size(47, 13)
        Me.lbZonaZona.TabIndex = 2
        Me.lbZonaZona.Text = "Nº Zona:"
        ' 
        ' Dev_DockTab2
        ' 
        Me.Dev_DockTab2.Location = New System.Drawing.Point(3, 3)
        Me.Dev_DockTab2.Name = "Dev_DockTab2"
        Me.Dev_DockTab2.SelectedTabPage = Me.XtraTabPage1
        Me.Dev_DockTab2.Size = New System.Drawing.Size(202, 693)
        Me.Dev_DockTab2.TabIndex = 135
        Me.Dev_DockTab2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        ' 
        ' XtraTabPage1
        ' 
        Me.XtraTabPage1.Controls.Add(Me.GCMantAM)
        Me.XtraTabPage1.Controls.Add(Me.GCMantpv)
        Me.XtraTabPage1.Controls.Add(Me.GCMantConcesiones)
        Me.XtraTabPage1.Controls.Add(Me.GCMantZonas)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(200, 668)
        Me.XtraTabPage1.Text = "Red"
        ' 
        ' GCMantAM
        ' 
        Me.GCMantAM.Controls.Add(Me.Dev_lstMantAM)
        Me.GCMantAM.Location = New System.Drawing.Point(3, 3)
        Me.GCMantAM.Name = "GCMantAM"
        Me.GCMantAM.Size = New System.Drawing.Size(193, 117)
        Me.GCMantAM.TabIndex = 135
        Me.GCMantAM.Text = "Area Manager"
        ' 
        ' Dev_lstMantAM
        ' 
        Me.Dev_lstMantAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstMantAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantAM.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantAM.Name = "Dev_lstMantAM"
        Me.Dev_lstMantAM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMantAM.Size = New System.Drawing.Size(189, 94)
        Me.Dev_lstMantAM.TabIndex = 0
        ' 
        ' GCMantpv
        ' 
        Me.GCMantpv.Controls.Add(Me.Dev_lstMantPV)
        Me.GCMantpv.Location = New System.Drawing.Point(3, 476)
        Me.GCMantpv.Name = "GCMantpv"
        Me.GCMantpv.Size = New System.Drawing.Size(193, 189)
        Me.GCMantpv.TabIndex = 134
        Me.GCMantpv.Text = "Puntos de venta"
        ' 
        ' Dev_lstMantPV
        ' 
        Me.Dev_lstMantPV.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstMantPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantPV.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantPV.Name = "Dev_lstMantPV"
        Me.Dev_lstMantPV.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMantPV.Size = New System.Drawing.Size(189, 166)
        Me.Dev_lstMantPV.TabIndex = 1
        ' 
        ' GCMantConcesiones
        ' 
        Me.GCMantConcesiones.Controls.Add(Me.Dev_lstMantConcesiones)
        Me.GCMantConcesiones.Location = New System.Drawing.Point(3, 265)
        Me.GCMantConcesiones.Name = "GCMantConcesiones"
        Me.GCMantConcesiones.Size = New System.Drawing.Size(193, 207)
        Me.GCMantConcesiones.TabIndex = 133
        Me.GCMantConcesiones.Text = "Concesiones"
        ' 
        ' Dev_lstMantConcesiones
        ' 
        Me.Dev_lstMantConcesiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstMantConcesiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantConcesiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantConcesiones.Name = "Dev_lstMantConcesiones"
        Me.Dev_lstMantConcesiones.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMantConcesiones.Size = New System.Drawing.Size(189, 184)
        Me.Dev_lstMantConcesiones.TabIndex = 1
        ' 
        ' GCMantZonas
        ' 
        Me.GCMantZonas.Controls.Add(Me.Dev_lstMantZonas)
        Me.GCMantZonas.Location = New System.Drawing.Point(3, 126)
        Me.GCMantZonas.Name = "GCMantZonas"
        Me.GCMantZonas.Size = New System.Drawing.Size(193, 137)
        Me.GCMantZonas.TabIndex = 132
        Me.GCMantZonas.Text = "Zonas"
        ' 
        ' Dev_lstMantZonas
        ' 
        Me.Dev_lstMantZonas.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstMantZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantZonas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantZonas.Name = "Dev_lstMantZonas"
        Me.Dev_lstMantZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Dev_lstMantZonas.Size = New System.Drawing.Size(189, 114)
        Me.Dev_lstMantZonas.TabIndex = 0
        ' 
        ' XtraTabPage2
        ' 
        Me.XtraTabPage2.Controls.Add(Me.GCMantProvincias)
        Me.XtraTabPage2.Controls.Add(Me.GCMantRegiones)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(200, 668)
        Me.XtraTabPage2.Text = "Región- Provincias"
        ' 
        ' GCMantProvincias
        ' 
        Me.GCMantProvincias.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.GCMantProvincias.Controls.Add(Me.Dev_lstMantProvincias)
        Me.GCMantProvincias.Location = New System.Drawing.Point(1, 171)
        Me.GCMantProvincias.Name = "GCMantProvincias"
        Me.GCMantProvincias.Size = New System.Drawing.Size(196, 378)
        Me.GCMantProvincias.TabIndex = 5
        Me.GCMantProvincias.Text = "Provincias"
        ' 
        ' Dev_lstMantProvincias
        ' 
        Me.Dev_lstMantProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantProvincias.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantProvincias.Name = "Dev_lstMantProvincias"
        Me.Dev_lstMantProvincias.Size = New System.Drawing.Size(192, 355)
        Me.Dev_lstMantProvincias.TabIndex = 2
        ' 
        ' GCMantRegiones
        ' 
        Me.GCMantRegiones.Controls.Add(Me.Dev_lstMantRegiones)
        Me.GCMantRegiones.Location = New System.Drawing.Point(2, 3)
        Me.GCMantRegiones.Name = "GCMantRegiones"
        Me.GCMantRegiones.Size = New System.Drawing.Size(196, 162)
        Me.GCMantRegiones.TabIndex = 4
        Me.GCMantRegiones.Text = "Regiones"
        ' 
        ' Dev_lstMantRegiones
        ' 
        Me.Dev_lstMantRegiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantRegiones.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantRegiones.Name = "Dev_lstMantRegiones"
        Me.Dev_lstMantRegiones.Size = New System.Drawing.Size(192, 139)
        Me.Dev_lstMantRegiones.TabIndex = 2
        ' 
        ' GC_Regiones
        ' 
        Me.GC_Regiones.Controls.Add(Me.GCMantRegProvincias)
        Me.GC_Regiones.Controls.Add(Me.btnMantRegAceptar)
        Me.GC_Regiones.Controls.Add(Me.btnMantRegCancelar)
        Me.GC_Regiones.Controls.Add(Me.GroupControl2)
        Me.GC_Regiones.Controls.Add(Me.GroupControl3)
        Me.GC_Regiones.Location = New System.Drawing.Point(243, 505)
        Me.GC_Regiones.Name = "GC_Regiones"
        Me.GC_Regiones.Size = New System.Drawing.Size(348, 374)
        Me.GC_Regiones.TabIndex = 129
        Me.GC_Regiones.Text = "Insertar Región..."
        Me.GC_Regiones.Visible = False
        ' 
        ' GCMantRegProvincias
        ' 
        Me.GCMantRegProvincias.Controls.Add(Me.Dev_lstMantRegProvincias)
        Me.GCMantRegProvincias.Location = New System.Drawing.Point(10, 106)
        Me.GCMantRegProvincias.Name = "GCMantRegProvincias"
        Me.GCMantRegProvincias.Size = New System.Drawing.Size(328, 210)
        Me.GCMantRegProvincias.TabIndex = 4
        Me.GCMantRegProvincias.Text = "Provincias"
        ' 
        ' Dev_lstMantRegProvincias
        ' 
        Me.Dev_lstMantRegProvincias.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dev_lstMantRegProvincias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_lstMantRegProvincias.Location = New System.Drawing.Point(2, 21)
        Me.Dev_lstMantRegProvincias.Name = "Dev_lstMantRegProvincias"
        Me.Dev_lstMantRegProvincias.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.Dev_lstMantRegProvincias.Size = New System.Drawing.Size(324, 187)
        Me.Dev_lstMantRegProvincias.TabIndex = 3
        ' 
        ' btnMantRegAceptar
        ' 
        Me.btnMantRegAceptar.Location = New System.Drawing.Point(272, 324)
        Me.btnMantRegAceptar.Name = "btnMantRegAceptar"
        Me.btnMantRegAceptar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantRegAceptar.TabIndex = 4
        Me.btnMantRegAceptar.Text = "Aceptar"
        ' 
        ' btnMantRegCancelar
        ' 
        Me.btnMantRegCancelar.Location = New System.Drawing.Point(202, 324)
        Me.btnMantRegCancelar.Name = "btnMantRegCancelar"
        Me.btnMantRegCancelar.Size = New System.Drawing.Size(64, 23)
        Me.btnMantRegCancelar.TabIndex = 5
        Me.btnMantRegCancelar.Text = "Cancelar"
        ' 
        ' GroupControl2
        ' 
        Me.GroupControl2.Controls.Add(Me.txtMantRegNombre)
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Location = New System.Drawing.Point(10, 68)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "GroupControl1"
        ' 
        ' txtMantRegNombre
        ' 
        Me.txtMantRegNombre.Location = New System.Drawing.Point(83, 6)
        Me.txtMantRegNombre.Name = "txtMantRegNombre"
        Me.txtMantRegNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantRegNombre.Size = New System.Drawing.Size(238, 20)
        Me.txtMantRegNombre.TabIndex = 2
        ' 
        ' LabelControl1
        ' 
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Nombre:"
        ' 
        ' GroupControl3
        ' 
        Me.GroupControl3.Controls.Add(Me.txtMantRegN)
        Me.GroupControl3.Controls.Add(Me.LabelControl2)
        Me.GroupControl3.Location = New System.Drawing.Point(10, 31)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(328, 31)
        Me.GroupControl3.TabIndex = 0
        Me.GroupControl3.Text = "GroupControl1"
        ' 
        ' txtMantRegN
        ' 
        Me.txtMantRegN.Location = New System.Drawing.Point(83, 6)
        Me.txtMantRegN.Name = "txtMantRegN"
        Me.txtMantRegN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.txtMantRegN.Size = New System.Drawing.Size(238, 20)
        Me.txtMantRegN.TabIndex = 1
        ' 
        ' LabelControl2
        ' 
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(16, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Nº:"
        ' 
        ' grdMantenimiento
        ' 
        Me.grdMantenimiento.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.grdMantenimiento.Location = New System.Drawing.Point(216, 5)
        Me.grdMantenimiento.MainView = Me.gvMantenimiento
        Me.grdMantenimiento.Name = "grdMantenimiento"
        Me.grdMantenimiento.Size = New System.Drawing.Size(683, 702)
        Me.grdMantenimiento.TabIndex = 134
        Me.grdMantenimiento.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMantenimiento})
        ' 
        ' gvMantenimiento
        ' 
        Me.gvMantenimiento.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvMantenimiento.GridControl = Me.grdMantenimiento
        Me.gvMantenimiento.Name = "gvMantenimiento"
        Me.gvMantenimiento.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMantenimiento.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMantenimiento.OptionsCustomization.AllowGroup = False
        Me.gvMantenimiento.OptionsCustomization.AllowRowSizing = True
        Me.gvMantenimiento.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMantenimiento.OptionsSelection.MultiSelect = True
        Me.gvMantenimiento.OptionsView.ColumnAutoWidth = False
        Me.gvMantenimiento.OptionsView.ShowGroupPanel = False
        Me.gvMantenimiento.OptionsView.ShowViewCaption = True
        ' 
        ' Dev_DockTab
        ' 
        Me.Dev_DockTab.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Dev_DockTab.Location = New System.Drawing.Point(5, 104)
        Me.Dev_DockTab.Name = "Dev_DockTab"
        Me.Dev_DockTab.SelectedTabPage = Me.Dev_Mantenimiento
        Me.Dev_DockTab.Size = New System.Drawing.Size(903, 758)
        Me.Dev_DockTab.TabIndex = 88
        Me.Dev_DockTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Dev_Mantenimiento, Me.Dev_Asignacion, Me.Dev_Mapa})
        ' 
        ' lblDatoLastMod
        ' 
        Me.lblDatoLastMod.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblDatoLastMod.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatoLastMod.Appearance.Options.UseFont = True
        Me.lblDatoLastMod.Location = New System.Drawing.Point(750, 79)
        Me.lblDatoLastMod.Name = "lblDatoLastMod"
        Me.lblDatoLastMod.Size = New System.Drawing.Size(52, 13)
        Me.lblDatoLastMod.TabIndex = 107
        Me.lblDatoLastMod.Text = "Empresa:"
        Me.lblDatoLastMod.Visible = False
        ' 
        ' lblLastMod
        ' 
        Me.lblLastMod.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblLastMod.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastMod.Appearance.Options.UseFont = True
        Me.lblLastMod.Location = New System.Drawing.Point(557, 79)
        Me.lblLastMod.Name = "lblLastMod"
        Me.lblLastMod.Size = New System.Drawing.Size(179, 13)
        Me.lblLastMod.TabIndex = 106
        Me.lblLastMod.Text = "Fecha de la última modificación:"
        Me.lblLastMod.Visible = False
        ' 
        ' lblDatoFechaDesc
        ' 
        Me.lblDatoFechaDesc.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblDatoFechaDesc.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatoFechaDesc.Appearance.Options.UseFont = True
        Me.lblDatoFechaDesc.Location = New System.Drawing.Point(750, 59)
        Me.lblDatoFechaDesc.Name = "lblDatoFechaDesc"
        Me.lblDatoFechaDesc.Size = New System.Drawing.Size(52, 13)
        Me.lblDatoFechaDesc.TabIndex = 105
        Me.lblDatoFechaDesc.Text = "Empresa:"
        Me.lblDatoFechaDesc.Visible = False
        ' 
        ' lblFechaDescarga
        ' 
        Me.lblFechaDescarga.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblFechaDescarga.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaDescarga.Appearance.Options.UseFont = True
        Me.lblFechaDescarga.Location = New System.Drawing.Point(628, 59)
        Me.lblFechaDescarga.Name = "lblFechaDescarga"
        Me.lblFechaDescarga.Size = New System.Drawing.Size(108, 13)
        Me.lblFechaDescarga.TabIndex = 104
        Me.lblFechaDescarga.Text = "Fecha de descarga:"
        Me.lblFechaDescarga.Visible = False
        ' 
        ' lblNombreEmpresa
        ' 
        Me.lblNombreEmpresa.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreEmpresa.Appearance.Options.UseFont = True
        Me.lblNombreEmpresa.Location = New System.Drawing.Point(156, 81)
        Me.lblNombreEmpresa.Name = "lblNombreEmpresa"
        Me.lblNombreEmpresa.Size = New System.Drawing.Size(55, 14)
        Me.lblNombreEmpresa.TabIndex = 103
    End Sub

#End Region
    End Class
End Namespace
