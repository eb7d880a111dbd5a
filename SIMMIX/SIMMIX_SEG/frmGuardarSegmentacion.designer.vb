Namespace SIMMIX_SEG
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuardarSegmentacion
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGuardarSegmentacion))
        Me.lblNombre = New DevExpress.XtraEditors.LabelControl
        Me.lblVisible = New DevExpress.XtraEditors.LabelControl
        Me.rgVisible = New DevExpress.XtraEditors.RadioGroup
        Me.txtNombreRed = New DevExpress.XtraEditors.TextEdit
        Me.GCNombre = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.ImageListBoxControl1 = New DevExpress.XtraEditors.ImageListBoxControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCarpeta = New DevExpress.XtraEditors.LabelControl
        Me.lstCarpetas = New DevExpress.XtraEditors.ListBoxControl
        Me.txtCarpeta = New DevExpress.XtraEditors.TextEdit
        Me.chkCarpetaNueva = New DevExpress.XtraEditors.CheckEdit
        Me.chkExistente = New DevExpress.XtraEditors.CheckEdit
        Me.GCVisible = New DevExpress.XtraEditors.GroupControl
        Me.btnAceptar = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lblRed = New DevExpress.XtraEditors.LabelControl
        Me.GrpGrabarRedes = New DevExpress.XtraEditors.GroupControl
        CType(Me.rgVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNombreRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCNombre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCNombre.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.ImageListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SuspendLayout()
        '
        'lblNombre
        '
        Me.lblNombre.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNombre.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblNombre.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblNombre.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNombre.Location = New System.Drawing.Point(2, 2)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(295, 35)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "  Indique el nombre con el que quiere guardar la segmentación actual:"
        '
        'lblVisible
        '
        Me.lblVisible.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVisible.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblVisible.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblVisible.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVisible.Location = New System.Drawing.Point(2, 2)
        Me.lblVisible.Name = "lblVisible"
        Me.lblVisible.Size = New System.Drawing.Size(295, 36)
        Me.lblVisible.TabIndex = 1
        Me.lblVisible.Text = "  ¿Quiere que la segmentación pueda ser utilizada por usuarios no administradores" & _
            "?"
        '
        'rgVisible
        '
        Me.rgVisible.Location = New System.Drawing.Point(5, 44)
        Me.rgVisible.Name = "rgVisible"
        Me.rgVisible.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgVisible.Properties.Appearance.Options.UseBackColor = True
        Me.rgVisible.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgVisible.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "No"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Sí")})
        Me.rgVisible.Size = New System.Drawing.Size(73, 45)
        Me.rgVisible.TabIndex = 2
        '
        'txtNombreRed
        '
        Me.txtNombreRed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNombreRed.Location = New System.Drawing.Point(36, 43)
        Me.txtNombreRed.Name = "txtNombreRed"
        Me.txtNombreRed.Size = New System.Drawing.Size(182, 20)
        Me.txtNombreRed.TabIndex = 3
        '
        'GCNombre
        '
        Me.GCNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCNombre.Controls.Add(Me.GroupControl2)
        Me.GCNombre.Controls.Add(Me.txtNombreRed)
        Me.GCNombre.Controls.Add(Me.lblNombre)
        Me.GCNombre.Location = New System.Drawing.Point(7, 75)
        Me.GCNombre.Name = "GCNombre"
        Me.GCNombre.ShowCaption = False
        Me.GCNombre.Size = New System.Drawing.Size(299, 313)
        Me.GCNombre.TabIndex = 4
        Me.GCNombre.Text = "GroupControl1"
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.Controls.Add(Me.ImageListBoxControl1)
        Me.GroupControl2.Controls.Add(Me.lblCarpeta)
        Me.GroupControl2.Controls.Add(Me.lstCarpetas)
        Me.GroupControl2.Controls.Add(Me.txtCarpeta)
        Me.GroupControl2.Controls.Add(Me.chkCarpetaNueva)
        Me.GroupControl2.Controls.Add(Me.chkExistente)
        Me.GroupControl2.Location = New System.Drawing.Point(5, 83)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(288, 225)
        Me.GroupControl2.TabIndex = 7
        Me.GroupControl2.Text = "GroupControl1"
        '
        'ImageListBoxControl1
        '
        Me.ImageListBoxControl1.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnClick
        Me.ImageListBoxControl1.ImageList = Me.ImageList1
        Me.ImageListBoxControl1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageListBoxItem() {New DevExpress.XtraEditors.Controls.ImageListBoxItem(Nothing, 0)})
        Me.ImageListBoxControl1.Location = New System.Drawing.Point(225, 31)
        Me.ImageListBoxControl1.Name = "ImageListBoxControl1"
        Me.ImageListBoxControl1.Size = New System.Drawing.Size(38, 189)
        Me.ImageListBoxControl1.TabIndex = 11
        Me.ImageListBoxControl1.Visible = False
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
        'lblCarpeta
        '
        Me.lblCarpeta.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCarpeta.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblCarpeta.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblCarpeta.Location = New System.Drawing.Point(5, 5)
        Me.lblCarpeta.Name = "lblCarpeta"
        Me.lblCarpeta.Size = New System.Drawing.Size(293, 31)
        Me.lblCarpeta.TabIndex = 6
        Me.lblCarpeta.Text = "  Seleccione la carpeta en la que guardar la segmentación:"
        '
        'lstCarpetas
        '
        Me.lstCarpetas.Enabled = False
        Me.lstCarpetas.Location = New System.Drawing.Point(31, 106)
        Me.lstCarpetas.Name = "lstCarpetas"
        Me.lstCarpetas.Size = New System.Drawing.Size(182, 114)
        Me.lstCarpetas.TabIndex = 0
        '
        'txtCarpeta
        '
        Me.txtCarpeta.Enabled = False
        Me.txtCarpeta.Location = New System.Drawing.Point(31, 60)
        Me.txtCarpeta.Name = "txtCarpeta"
        Me.txtCarpeta.Size = New System.Drawing.Size(182, 20)
        Me.txtCarpeta.TabIndex = 5
        '
        'chkCarpetaNueva
        '
        Me.chkCarpetaNueva.Location = New System.Drawing.Point(5, 38)
        Me.chkCarpetaNueva.Name = "chkCarpetaNueva"
        Me.chkCarpetaNueva.Properties.Caption = "Nueva..."
        Me.chkCarpetaNueva.Size = New System.Drawing.Size(75, 19)
        Me.chkCarpetaNueva.TabIndex = 1
        '
        'chkExistente
        '
        Me.chkExistente.Location = New System.Drawing.Point(5, 86)
        Me.chkExistente.Name = "chkExistente"
        Me.chkExistente.Properties.Caption = "Seleccionar existente"
        Me.chkExistente.Size = New System.Drawing.Size(130, 19)
        Me.chkExistente.TabIndex = 2
        '
        'GCVisible
        '
        Me.GCVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GCVisible.Controls.Add(Me.rgVisible)
        Me.GCVisible.Controls.Add(Me.lblVisible)
        Me.GCVisible.Location = New System.Drawing.Point(8, 396)
        Me.GCVisible.Name = "GCVisible"
        Me.GCVisible.ShowCaption = False
        Me.GCVisible.Size = New System.Drawing.Size(299, 96)
        Me.GCVisible.TabIndex = 5
        Me.GCVisible.Text = "GroupControl1"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(231, 504)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(150, 504)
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
        Me.GroupControl1.Size = New System.Drawing.Size(299, 59)
        Me.GroupControl1.TabIndex = 5
        Me.GroupControl1.Text = "GroupControl1"
        '
        'lblRed
        '
        Me.lblRed.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRed.Appearance.Font = New System.Drawing.Font("Arial Narrow", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRed.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblRed.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblRed.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblRed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRed.Location = New System.Drawing.Point(2, 2)
        Me.lblRed.Name = "lblRed"
        Me.lblRed.Size = New System.Drawing.Size(295, 55)
        Me.lblRed.TabIndex = 0
        Me.lblRed.Text = " Red nueva"
        '
        'GrpGrabarRedes
        '
        Me.GrpGrabarRedes.Appearance.BorderColor = System.Drawing.Color.Maroon
        Me.GrpGrabarRedes.Appearance.Options.UseBorderColor = True
        Me.GrpGrabarRedes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.GrpGrabarRedes.Controls.Add(Me.GroupControl1)
        Me.GrpGrabarRedes.Controls.Add(Me.GCNombre)
        Me.GrpGrabarRedes.Controls.Add(Me.btnCancelar)
        Me.GrpGrabarRedes.Controls.Add(Me.GCVisible)
        Me.GrpGrabarRedes.Controls.Add(Me.btnAceptar)
        Me.GrpGrabarRedes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpGrabarRedes.Location = New System.Drawing.Point(0, 0)
        Me.GrpGrabarRedes.Name = "GrpGrabarRedes"
        Me.GrpGrabarRedes.ShowCaption = False
        Me.GrpGrabarRedes.Size = New System.Drawing.Size(312, 558)
        Me.GrpGrabarRedes.TabIndex = 8
        Me.GrpGrabarRedes.Text = "Grabar Red"
        '
        'frmGuardarSegmentacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(312, 558)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpGrabarRedes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(326, 574)
        Me.Name = "frmGuardarSegmentacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mantenimiento de Segmentaciones"
        CType(Me.rgVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNombreRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCNombre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCNombre.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.ImageListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ImageListBoxControl1 As DevExpress.XtraEditors.ImageListBoxControl
End Class
End Namespace
