Namespace SIMMIX_RED
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuardarRed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGuardarRed))
        Me.lblNombre = New DevExpress.XtraEditors.LabelControl()
        Me.lblVisible = New DevExpress.XtraEditors.LabelControl()
        Me.rgVisible = New DevExpress.XtraEditors.RadioGroup()
        Me.txtNombreRed = New DevExpress.XtraEditors.TextEdit()
        Me.GCNombre = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.lblCarpeta = New DevExpress.XtraEditors.LabelControl()
        Me.lstCarpetas = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtCarpeta = New DevExpress.XtraEditors.TextEdit()
        Me.chkCarpetaNueva = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExistente = New DevExpress.XtraEditors.CheckEdit()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GCVisible = New DevExpress.XtraEditors.GroupControl()
        Me.btnAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblRed = New DevExpress.XtraEditors.LabelControl()
        Me.GrpGrabarRedes = New DevExpress.XtraEditors.GroupControl()
        Me.lstSubEmpresa = New DevExpress.XtraEditors.ListBoxControl()
        Me.grpRedOfi = New DevExpress.XtraEditors.GroupControl()
        Me.rOficialRed = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.rgVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNombreRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCNombre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCNombre.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.lstCarpetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCarpetaNueva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExistente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCVisible.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GrpGrabarRedes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpGrabarRedes.SuspendLayout()
        CType(Me.lstSubEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRedOfi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRedOfi.SuspendLayout()
        CType(Me.rOficialRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNombre
        '
        Me.lblNombre.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNombre.Appearance.Options.UseFont = True
        Me.lblNombre.Appearance.Options.UseTextOptions = True
        Me.lblNombre.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblNombre.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblNombre.Location = New System.Drawing.Point(5, 4)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(283, 35)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "  Indique el nombre con el que quiere guardar la red actual:"
        '
        'lblVisible
        '
        Me.lblVisible.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVisible.Appearance.Options.UseFont = True
        Me.lblVisible.Appearance.Options.UseTextOptions = True
        Me.lblVisible.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblVisible.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblVisible.Location = New System.Drawing.Point(4, 2)
        Me.lblVisible.Name = "lblVisible"
        Me.lblVisible.Size = New System.Drawing.Size(285, 26)
        Me.lblVisible.TabIndex = 1
        Me.lblVisible.Text = "  ¿Quiere que la red pueda ser utilizada por usuarios no administradores?"
        '
        'rgVisible
        '
        Me.rgVisible.Location = New System.Drawing.Point(9, 29)
        Me.rgVisible.Name = "rgVisible"
        Me.rgVisible.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgVisible.Properties.Appearance.Options.UseBackColor = True
        Me.rgVisible.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgVisible.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "No"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Sí")})
        Me.rgVisible.Size = New System.Drawing.Size(56, 45)
        Me.rgVisible.TabIndex = 2
        '
        'txtNombreRed
        '
        Me.txtNombreRed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNombreRed.Location = New System.Drawing.Point(4, 42)
        Me.txtNombreRed.Name = "txtNombreRed"
        Me.txtNombreRed.Size = New System.Drawing.Size(287, 20)
        Me.txtNombreRed.TabIndex = 3
        '
        'GCNombre
        '
        Me.GCNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCNombre.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GCNombre.Controls.Add(Me.GroupControl2)
        Me.GCNombre.Controls.Add(Me.txtNombreRed)
        Me.GCNombre.Controls.Add(Me.lblNombre)
        Me.GCNombre.Location = New System.Drawing.Point(7, 75)
        Me.GCNombre.Name = "GCNombre"
        Me.GCNombre.ShowCaption = False
        Me.GCNombre.Size = New System.Drawing.Size(297, 280)
        Me.GCNombre.TabIndex = 4
        Me.GCNombre.Text = "GroupControl1"
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl2.Controls.Add(Me.lblCarpeta)
        Me.GroupControl2.Controls.Add(Me.lstCarpetas)
        Me.GroupControl2.Controls.Add(Me.txtCarpeta)
        Me.GroupControl2.Controls.Add(Me.chkCarpetaNueva)
        Me.GroupControl2.Controls.Add(Me.chkExistente)
        Me.GroupControl2.Location = New System.Drawing.Point(5, 68)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(286, 206)
        Me.GroupControl2.TabIndex = 7
        Me.GroupControl2.Text = "GroupControl1"
        '
        'lblCarpeta
        '
        Me.lblCarpeta.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCarpeta.Appearance.Options.UseFont = True
        Me.lblCarpeta.Appearance.Options.UseTextOptions = True
        Me.lblCarpeta.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblCarpeta.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblCarpeta.Location = New System.Drawing.Point(5, 5)
        Me.lblCarpeta.Name = "lblCarpeta"
        Me.lblCarpeta.Size = New System.Drawing.Size(278, 20)
        Me.lblCarpeta.TabIndex = 6
        Me.lblCarpeta.Text = "Seleccione la carpeta en la que guardar la red:"
        '
        'lstCarpetas
        '
        Me.lstCarpetas.Enabled = False
        Me.lstCarpetas.Location = New System.Drawing.Point(31, 106)
        Me.lstCarpetas.Name = "lstCarpetas"
        Me.lstCarpetas.Size = New System.Drawing.Size(236, 97)
        Me.lstCarpetas.TabIndex = 0
        '
        'txtCarpeta
        '
        Me.txtCarpeta.Enabled = False
        Me.txtCarpeta.Location = New System.Drawing.Point(31, 53)
        Me.txtCarpeta.Name = "txtCarpeta"
        Me.txtCarpeta.Size = New System.Drawing.Size(236, 20)
        Me.txtCarpeta.TabIndex = 5
        '
        'chkCarpetaNueva
        '
        Me.chkCarpetaNueva.Location = New System.Drawing.Point(5, 31)
        Me.chkCarpetaNueva.Name = "chkCarpetaNueva"
        Me.chkCarpetaNueva.Properties.Caption = "Nueva..."
        Me.chkCarpetaNueva.Size = New System.Drawing.Size(75, 19)
        Me.chkCarpetaNueva.TabIndex = 1
        '
        'chkExistente
        '
        Me.chkExistente.Location = New System.Drawing.Point(5, 84)
        Me.chkExistente.Name = "chkExistente"
        Me.chkExistente.Properties.Caption = "Seleccionar existente"
        Me.chkExistente.Size = New System.Drawing.Size(130, 19)
        Me.chkExistente.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'GCVisible
        '
        Me.GCVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCVisible.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GCVisible.Controls.Add(Me.rgVisible)
        Me.GCVisible.Controls.Add(Me.lblVisible)
        Me.GCVisible.Location = New System.Drawing.Point(8, 364)
        Me.GCVisible.Name = "GCVisible"
        Me.GCVisible.ShowCaption = False
        Me.GCVisible.Size = New System.Drawing.Size(297, 77)
        Me.GCVisible.TabIndex = 5
        Me.GCVisible.Text = "GroupControl1"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(230, 522)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(149, 522)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 7
        Me.btnCancelar.Text = "Cancelar"
        '
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.AppearanceCaption.BackColor = System.Drawing.Color.DimGray
        Me.GroupControl1.AppearanceCaption.Options.UseBackColor = True
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl1.Controls.Add(Me.lblRed)
        Me.GroupControl1.Location = New System.Drawing.Point(7, 12)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(297, 59)
        Me.GroupControl1.TabIndex = 5
        Me.GroupControl1.Text = "GroupControl1"
        '
        'lblRed
        '
        Me.lblRed.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRed.Appearance.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRed.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblRed.Appearance.Options.UseBackColor = True
        Me.lblRed.Appearance.Options.UseFont = True
        Me.lblRed.Appearance.Options.UseForeColor = True
        Me.lblRed.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblRed.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblRed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRed.Location = New System.Drawing.Point(2, 2)
        Me.lblRed.Name = "lblRed"
        Me.lblRed.Size = New System.Drawing.Size(293, 55)
        Me.lblRed.TabIndex = 0
        Me.lblRed.Text = " Red nueva"
        '
        'GrpGrabarRedes
        '
        Me.GrpGrabarRedes.Appearance.BorderColor = System.Drawing.Color.Maroon
        Me.GrpGrabarRedes.Appearance.Options.UseBorderColor = True
        Me.GrpGrabarRedes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.GrpGrabarRedes.Controls.Add(Me.lstSubEmpresa)
        Me.GrpGrabarRedes.Controls.Add(Me.grpRedOfi)
        Me.GrpGrabarRedes.Controls.Add(Me.GroupControl1)
        Me.GrpGrabarRedes.Controls.Add(Me.GCNombre)
        Me.GrpGrabarRedes.Controls.Add(Me.btnCancelar)
        Me.GrpGrabarRedes.Controls.Add(Me.GCVisible)
        Me.GrpGrabarRedes.Controls.Add(Me.btnAceptar)
        Me.GrpGrabarRedes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpGrabarRedes.Location = New System.Drawing.Point(0, 0)
        Me.GrpGrabarRedes.Name = "GrpGrabarRedes"
        Me.GrpGrabarRedes.ShowCaption = False
        Me.GrpGrabarRedes.Size = New System.Drawing.Size(310, 551)
        Me.GrpGrabarRedes.TabIndex = 8
        Me.GrpGrabarRedes.Text = "Grabar Red"
        '
        'lstSubEmpresa
        '
        Me.lstSubEmpresa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSubEmpresa.Enabled = False
        Me.lstSubEmpresa.Location = New System.Drawing.Point(9, 447)
        Me.lstSubEmpresa.Name = "lstSubEmpresa"
        Me.lstSubEmpresa.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSubEmpresa.Size = New System.Drawing.Size(135, 78)
        Me.lstSubEmpresa.TabIndex = 9
        Me.lstSubEmpresa.Visible = False
        '
        'grpRedOfi
        '
        Me.grpRedOfi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRedOfi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpRedOfi.Controls.Add(Me.rOficialRed)
        Me.grpRedOfi.Controls.Add(Me.LabelControl1)
        Me.grpRedOfi.Location = New System.Drawing.Point(184, 447)
        Me.grpRedOfi.Name = "grpRedOfi"
        Me.grpRedOfi.ShowCaption = False
        Me.grpRedOfi.Size = New System.Drawing.Size(120, 63)
        Me.grpRedOfi.TabIndex = 8
        Me.grpRedOfi.Text = "GroupControl1"
        '
        'rOficialRed
        '
        Me.rOficialRed.Location = New System.Drawing.Point(10, 19)
        Me.rOficialRed.Name = "rOficialRed"
        Me.rOficialRed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rOficialRed.Properties.Appearance.Options.UseBackColor = True
        Me.rOficialRed.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rOficialRed.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "No"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Sí")})
        Me.rOficialRed.Size = New System.Drawing.Size(55, 42)
        Me.rOficialRed.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(4, 3)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(110, 19)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "  ¿Es la red oficial?"
        '
        'frmGuardarRed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 551)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpGrabarRedes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(326, 590)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(326, 590)
        Me.Name = "frmGuardarRed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mantenimiento de redes"
        CType(Me.rgVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNombreRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCNombre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCNombre.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.lstCarpetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCarpetaNueva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExistente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCVisible, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCVisible.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GrpGrabarRedes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpGrabarRedes.ResumeLayout(False)
        CType(Me.lstSubEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRedOfi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRedOfi.ResumeLayout(False)
        CType(Me.rOficialRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblNombre As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblVisible As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgVisible As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtNombreRed As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GCNombre As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GCVisible As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblRed As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GrpGrabarRedes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstCarpetas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents txtCarpeta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkExistente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCarpetaNueva As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblCarpeta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents grpRedOfi As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rOficialRed As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstSubEmpresa As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
