<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultas))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.NuiPanel1 = New Nevron.UI.WinForm.Controls.NUIPanel()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_btnDeleteCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_LstCarpetas = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_btnEditCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Dev_btnAddCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnDeleteConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_txtCarpeta = New DevExpress.XtraEditors.TextEdit()
        Me.Dev_LstConsultas = New DevExpress.XtraEditors.ListBoxControl()
        Me.Dev_btnEditConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnAddConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_txtConsulta = New DevExpress.XtraEditors.TextEdit()
        Me.NuiPanel1.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstCarpetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_LstConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dev_txtConsulta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageUsers
        '
        Me.ImageUsers.ImageStream = CType(resources.GetObject("ImageUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUsers.TransparentColor = System.Drawing.Color.White
        Me.ImageUsers.Images.SetKeyName(0, "add_user.ico")
        Me.ImageUsers.Images.SetKeyName(1, "edit_user.ico")
        Me.ImageUsers.Images.SetKeyName(2, "offline_user.ico")
        Me.ImageUsers.Images.SetKeyName(3, "remove_user.ico")
        Me.ImageUsers.Images.SetKeyName(4, "send.ico")
        Me.ImageUsers.Images.SetKeyName(5, "upload.ico")
        Me.ImageUsers.Images.SetKeyName(6, "user.ico")
        Me.ImageUsers.Images.SetKeyName(7, "user_group.ico")
        '
        'NuiPanel1
        '
        Me.NuiPanel1.Controls.Add(Me.PictureEdit1)
        Me.NuiPanel1.Controls.Add(Me.LabelControl2)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnDeleteCarpeta)
        Me.NuiPanel1.Controls.Add(Me.Dev_LstCarpetas)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnEditCarpeta)
        Me.NuiPanel1.Controls.Add(Me.LabelControl1)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnAddCarpeta)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnDeleteConsulta)
        Me.NuiPanel1.Controls.Add(Me.Dev_txtCarpeta)
        Me.NuiPanel1.Controls.Add(Me.Dev_LstConsultas)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnEditConsulta)
        Me.NuiPanel1.Controls.Add(Me.Dev_btnAddConsulta)
        Me.NuiPanel1.Controls.Add(Me.Dev_txtConsulta)
        Me.NuiPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NuiPanel1.Location = New System.Drawing.Point(0, 0)
        Me.NuiPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NuiPanel1.Name = "NuiPanel1"
        Me.NuiPanel1.Size = New System.Drawing.Size(670, 482)
        Me.NuiPanel1.TabIndex = 2
        Me.NuiPanel1.Text = "NuiPanel1"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = My.Resources.Resources.next_16x16
        Me.PictureEdit1.Enabled = False
        Me.PictureEdit1.Location = New System.Drawing.Point(308, 190)
        Me.PictureEdit1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(48, 46)
        Me.PictureEdit1.TabIndex = 7
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.LabelControl2.Appearance.Image = CType(resources.GetObject("LabelControl2.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl2.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelControl2.Appearance.Options.UseImage = True
        Me.LabelControl2.Appearance.Options.UseImageAlign = True
        Me.LabelControl2.Location = New System.Drawing.Point(24, 15)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(156, 16)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "         Carpeta de consultas"
        '
        'Dev_btnDeleteCarpeta
        '
        Me.Dev_btnDeleteCarpeta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnDeleteCarpeta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.Dev_btnDeleteCarpeta.ImageOptions.Image = My.Resources.Resources.clear_16x16
        Me.Dev_btnDeleteCarpeta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Dev_btnDeleteCarpeta.Location = New System.Drawing.Point(265, 410)
        Me.Dev_btnDeleteCarpeta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnDeleteCarpeta.Name = "Dev_btnDeleteCarpeta"
        Me.Dev_btnDeleteCarpeta.Size = New System.Drawing.Size(36, 39)
        Me.Dev_btnDeleteCarpeta.TabIndex = 4
        '
        'Dev_LstCarpetas
        '
        Me.Dev_LstCarpetas.Location = New System.Drawing.Point(24, 42)
        Me.Dev_LstCarpetas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstCarpetas.Name = "Dev_LstCarpetas"
        Me.Dev_LstCarpetas.Size = New System.Drawing.Size(276, 335)
        Me.Dev_LstCarpetas.TabIndex = 0
        '
        'Dev_btnEditCarpeta
        '
        Me.Dev_btnEditCarpeta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnEditCarpeta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.Dev_btnEditCarpeta.ImageOptions.Image = My.Resources.Resources.edit_16x16
        Me.Dev_btnEditCarpeta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.Dev_btnEditCarpeta.Location = New System.Drawing.Point(65, 410)
        Me.Dev_btnEditCarpeta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnEditCarpeta.Name = "Dev_btnEditCarpeta"
        Me.Dev_btnEditCarpeta.Size = New System.Drawing.Size(48, 39)
        Me.Dev_btnEditCarpeta.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.LabelControl1.Appearance.Image = CType(resources.GetObject("LabelControl1.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl1.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelControl1.Appearance.Options.UseImage = True
        Me.LabelControl1.Appearance.Options.UseImageAlign = True
        Me.LabelControl1.Location = New System.Drawing.Point(365, 15)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "         Consultas"
        '
        'Dev_btnAddCarpeta
        '
        Me.Dev_btnAddCarpeta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnAddCarpeta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.Dev_btnAddCarpeta.ImageOptions.Image = My.Resources.Resources.add_16x16
        Me.Dev_btnAddCarpeta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.Dev_btnAddCarpeta.Location = New System.Drawing.Point(24, 410)
        Me.Dev_btnAddCarpeta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnAddCarpeta.Name = "Dev_btnAddCarpeta"
        Me.Dev_btnAddCarpeta.Size = New System.Drawing.Size(34, 39)
        Me.Dev_btnAddCarpeta.TabIndex = 2
        '
        'Dev_btnDeleteConsulta
        '
        Me.Dev_btnDeleteConsulta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnDeleteConsulta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.Dev_btnDeleteConsulta.ImageOptions.Image = My.Resources.Resources.clear_16x16
        Me.Dev_btnDeleteConsulta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Dev_btnDeleteConsulta.Location = New System.Drawing.Point(609, 410)
        Me.Dev_btnDeleteConsulta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnDeleteConsulta.Name = "Dev_btnDeleteConsulta"
        Me.Dev_btnDeleteConsulta.Size = New System.Drawing.Size(33, 39)
        Me.Dev_btnDeleteConsulta.TabIndex = 4
        '
        'Dev_txtCarpeta
        '
        Me.Dev_txtCarpeta.Location = New System.Drawing.Point(24, 384)
        Me.Dev_txtCarpeta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtCarpeta.Name = "Dev_txtCarpeta"
        Me.Dev_txtCarpeta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtCarpeta.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Dev_txtCarpeta.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtCarpeta.Properties.Appearance.Options.UseForeColor = True
        Me.Dev_txtCarpeta.Size = New System.Drawing.Size(276, 22)
        Me.Dev_txtCarpeta.TabIndex = 1
        '
        'Dev_LstConsultas
        '
        Me.Dev_LstConsultas.Location = New System.Drawing.Point(365, 42)
        Me.Dev_LstConsultas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_LstConsultas.Name = "Dev_LstConsultas"
        Me.Dev_LstConsultas.Size = New System.Drawing.Size(276, 335)
        Me.Dev_LstConsultas.TabIndex = 0
        '
        'Dev_btnEditConsulta
        '
        Me.Dev_btnEditConsulta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnEditConsulta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.Dev_btnEditConsulta.ImageOptions.Image = My.Resources.Resources.edit_16x16
        Me.Dev_btnEditConsulta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Dev_btnEditConsulta.Location = New System.Drawing.Point(406, 410)
        Me.Dev_btnEditConsulta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnEditConsulta.Name = "Dev_btnEditConsulta"
        Me.Dev_btnEditConsulta.Size = New System.Drawing.Size(30, 39)
        Me.Dev_btnEditConsulta.TabIndex = 3
        '
        'Dev_btnAddConsulta
        '
        Me.Dev_btnAddConsulta.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.Dev_btnAddConsulta.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.Dev_btnAddConsulta.ImageOptions.Image = My.Resources.Resources.add_16x16
        Me.Dev_btnAddConsulta.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.Dev_btnAddConsulta.Location = New System.Drawing.Point(365, 410)
        Me.Dev_btnAddConsulta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_btnAddConsulta.Name = "Dev_btnAddConsulta"
        Me.Dev_btnAddConsulta.Size = New System.Drawing.Size(34, 39)
        Me.Dev_btnAddConsulta.TabIndex = 2
        '
        'Dev_txtConsulta
        '
        Me.Dev_txtConsulta.Location = New System.Drawing.Point(365, 384)
        Me.Dev_txtConsulta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dev_txtConsulta.Name = "Dev_txtConsulta"
        Me.Dev_txtConsulta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtConsulta.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Dev_txtConsulta.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtConsulta.Properties.Appearance.Options.UseForeColor = True
        Me.Dev_txtConsulta.Size = New System.Drawing.Size(276, 22)
        Me.Dev_txtConsulta.TabIndex = 1
        '
        'frmConsultas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 482)
        Me.Controls.Add(Me.NuiPanel1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmConsultas.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmConsultas.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consultas"
        Me.NuiPanel1.ResumeLayout(False)
        Me.NuiPanel1.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstCarpetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_LstConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dev_txtConsulta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageUsers As ImageList
    Friend WithEvents NuiPanel1 As Nevron.UI.WinForm.Controls.NUIPanel
    Friend WithEvents Dev_txtCarpeta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_LstCarpetas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_btnAddCarpeta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnDeleteConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnEditConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnAddConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_txtConsulta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_LstConsultas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_btnDeleteCarpeta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnEditCarpeta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
