<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgrupadosMarcas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgrupadosMarcas))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.lstGrupo = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtGrupo = New DevExpress.XtraEditors.TextEdit()
        Me.lstSubGrupo = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtSubGrupo = New DevExpress.XtraEditors.TextEdit()
        Me.lstMarcas = New DevExpress.XtraEditors.ListBoxControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit3 = New DevExpress.XtraEditors.PictureEdit()
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.BtnAddGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDeleteGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEditGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnAddSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnAddGrupoMarca = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDeleteSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEditSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.lstGrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrupo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstSubGrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubGrupo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lstGrupo
        '
        Me.lstGrupo.Location = New System.Drawing.Point(30, 48)
        Me.lstGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstGrupo.Name = "lstGrupo"
        Me.lstGrupo.Size = New System.Drawing.Size(182, 284)
        Me.lstGrupo.TabIndex = 0
        '
        'txtGrupo
        '
        Me.txtGrupo.Location = New System.Drawing.Point(30, 340)
        Me.txtGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtGrupo.Properties.Appearance.Options.UseBackColor = True
        Me.txtGrupo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtGrupo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.txtGrupo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtGrupo.Size = New System.Drawing.Size(182, 24)
        Me.txtGrupo.TabIndex = 1
        '
        'lstSubGrupo
        '
        Me.lstSubGrupo.Location = New System.Drawing.Point(278, 46)
        Me.lstSubGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSubGrupo.Name = "lstSubGrupo"
        Me.lstSubGrupo.Size = New System.Drawing.Size(182, 284)
        Me.lstSubGrupo.TabIndex = 0
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.Location = New System.Drawing.Point(278, 340)
        Me.txtSubGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtSubGrupo.Properties.Appearance.Options.UseBackColor = True
        Me.txtSubGrupo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtSubGrupo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.txtSubGrupo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtSubGrupo.Size = New System.Drawing.Size(182, 24)
        Me.txtSubGrupo.TabIndex = 1
        '
        'lstMarcas
        '
        Me.lstMarcas.Location = New System.Drawing.Point(516, 48)
        Me.lstMarcas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstMarcas.Name = "lstMarcas"
        Me.lstMarcas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMarcas.Size = New System.Drawing.Size(163, 319)
        Me.lstMarcas.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(94, 21)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(49, 19)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Grupo"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(331, 18)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(79, 19)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "SubGrupo"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(567, 18)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(57, 19)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Marcas"
        '
        'PictureEdit3
        '
        Me.PictureEdit3.EditValue = Global.SIMMIX.My.Resources.Resources.next_16x16
        Me.PictureEdit3.Enabled = False
        Me.PictureEdit3.Location = New System.Drawing.Point(469, 169)
        Me.PictureEdit3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureEdit3.Name = "PictureEdit3"
        Me.PictureEdit3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit3.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit3.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit3.Size = New System.Drawing.Size(38, 42)
        Me.PictureEdit3.TabIndex = 10
        '
        'PictureEdit2
        '
        Me.PictureEdit2.EditValue = Global.SIMMIX.My.Resources.Resources.next_16x16
        Me.PictureEdit2.Enabled = False
        Me.PictureEdit2.Location = New System.Drawing.Point(225, 218)
        Me.PictureEdit2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit2.Size = New System.Drawing.Size(38, 42)
        Me.PictureEdit2.TabIndex = 9
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = Global.SIMMIX.My.Resources.Resources.next_16x16
        Me.PictureEdit1.Enabled = False
        Me.PictureEdit1.Location = New System.Drawing.Point(225, 119)
        Me.PictureEdit1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(38, 42)
        Me.PictureEdit1.TabIndex = 8
        '
        'BtnAddGrupo
        '
        Me.BtnAddGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnAddGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnAddGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnAddGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnAddGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.add_16x16
        Me.BtnAddGrupo.ImageOptions.ImageIndex = 0
        Me.BtnAddGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnAddGrupo.Location = New System.Drawing.Point(30, 374)
        Me.BtnAddGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnAddGrupo.Name = "BtnAddGrupo"
        Me.BtnAddGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnAddGrupo.TabIndex = 2
        Me.BtnAddGrupo.Text = "Agregar"
        '
        'BtnDeleteGrupo
        '
        Me.BtnDeleteGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnDeleteGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnDeleteGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnDeleteGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnDeleteGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnDeleteGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.clear_16x16
        Me.BtnDeleteGrupo.ImageOptions.ImageIndex = 3
        Me.BtnDeleteGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnDeleteGrupo.Location = New System.Drawing.Point(175, 374)
        Me.BtnDeleteGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnDeleteGrupo.Name = "BtnDeleteGrupo"
        Me.BtnDeleteGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnDeleteGrupo.TabIndex = 4
        Me.BtnDeleteGrupo.Text = "Eliminar"
        '
        'BtnEditGrupo
        '
        Me.BtnEditGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnEditGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnEditGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnEditGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnEditGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnEditGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.edit_16x16
        Me.BtnEditGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnEditGrupo.Location = New System.Drawing.Point(75, 374)
        Me.BtnEditGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnEditGrupo.Name = "BtnEditGrupo"
        Me.BtnEditGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnEditGrupo.TabIndex = 3
        Me.BtnEditGrupo.Text = "Editar"
        '
        'BtnAddSubGrupo
        '
        Me.BtnAddSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnAddSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnAddSubGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnAddSubGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnAddSubGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.add_16x16
        Me.BtnAddSubGrupo.ImageOptions.ImageIndex = 0
        Me.BtnAddSubGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnAddSubGrupo.Location = New System.Drawing.Point(278, 374)
        Me.BtnAddSubGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnAddSubGrupo.Name = "BtnAddSubGrupo"
        Me.BtnAddSubGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnAddSubGrupo.TabIndex = 2
        Me.BtnAddSubGrupo.Text = "Agregar"
        '
        'BtnAddGrupoMarca
        '
        Me.BtnAddGrupoMarca.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAddGrupoMarca.Appearance.Options.UseFont = True
        Me.BtnAddGrupoMarca.Appearance.Options.UseTextOptions = True
        Me.BtnAddGrupoMarca.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddGrupoMarca.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnAddGrupoMarca.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnAddGrupoMarca.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.saveall_16x16
        Me.BtnAddGrupoMarca.ImageOptions.ImageIndex = 5
        Me.BtnAddGrupoMarca.Location = New System.Drawing.Point(539, 373)
        Me.BtnAddGrupoMarca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnAddGrupoMarca.Name = "BtnAddGrupoMarca"
        Me.BtnAddGrupoMarca.Size = New System.Drawing.Size(118, 39)
        Me.BtnAddGrupoMarca.TabIndex = 1
        Me.BtnAddGrupoMarca.Text = "Guardar"
        '
        'BtnDeleteSubGrupo
        '
        Me.BtnDeleteSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnDeleteSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnDeleteSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnDeleteSubGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnDeleteSubGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnDeleteSubGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.clear_16x16
        Me.BtnDeleteSubGrupo.ImageOptions.ImageIndex = 3
        Me.BtnDeleteSubGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnDeleteSubGrupo.Location = New System.Drawing.Point(422, 374)
        Me.BtnDeleteSubGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnDeleteSubGrupo.Name = "BtnDeleteSubGrupo"
        Me.BtnDeleteSubGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnDeleteSubGrupo.TabIndex = 4
        Me.BtnDeleteSubGrupo.Text = "Eliminar"
        '
        'BtnEditSubGrupo
        '
        Me.BtnEditSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnEditSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnEditSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnEditSubGrupo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BtnEditSubGrupo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnEditSubGrupo.ImageOptions.Image = Global.SIMMIX.My.Resources.Resources.edit_16x16
        Me.BtnEditSubGrupo.ImageOptions.ImageIndex = 1
        Me.BtnEditSubGrupo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnEditSubGrupo.Location = New System.Drawing.Point(322, 374)
        Me.BtnEditSubGrupo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnEditSubGrupo.Name = "BtnEditSubGrupo"
        Me.BtnEditSubGrupo.Size = New System.Drawing.Size(37, 39)
        Me.BtnEditSubGrupo.TabIndex = 3
        Me.BtnEditSubGrupo.Text = "Editar"
        '
        'frmAgrupadosMarcas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 440)
        Me.Controls.Add(Me.PictureEdit3)
        Me.Controls.Add(Me.PictureEdit2)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lstGrupo)
        Me.Controls.Add(Me.txtGrupo)
        Me.Controls.Add(Me.BtnAddGrupo)
        Me.Controls.Add(Me.lstSubGrupo)
        Me.Controls.Add(Me.BtnDeleteGrupo)
        Me.Controls.Add(Me.lstMarcas)
        Me.Controls.Add(Me.BtnEditGrupo)
        Me.Controls.Add(Me.txtSubGrupo)
        Me.Controls.Add(Me.BtnAddSubGrupo)
        Me.Controls.Add(Me.BtnAddGrupoMarca)
        Me.Controls.Add(Me.BtnDeleteSubGrupo)
        Me.Controls.Add(Me.BtnEditSubGrupo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmAgrupadosMarcas.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmAgrupadosMarcas.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frmAgrupadosMarcas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agrupados de marcas"
        CType(Me.lstGrupo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrupo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstSubGrupo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubGrupo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageUsers As ImageList
    Friend WithEvents lstGrupo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstSubGrupo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstMarcas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents txtGrupo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSubGrupo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnAddGrupoMarca As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDeleteSubGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEditSubGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnAddSubGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDeleteGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEditGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnAddGrupo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PictureEdit3 As DevExpress.XtraEditors.PictureEdit
End Class
