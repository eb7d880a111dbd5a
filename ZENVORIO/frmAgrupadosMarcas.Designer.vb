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
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.GrGrupo = New DevExpress.XtraEditors.GroupControl()
        Me.lstGrupo = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtGrupo = New DevExpress.XtraEditors.TextEdit()
        Me.BtnAddGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDeleteGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEditGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.GrSubgrupo = New DevExpress.XtraEditors.GroupControl()
        Me.lstSubGrupo = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtSubGrupo = New DevExpress.XtraEditors.TextEdit()
        Me.BtnAddSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDeleteSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEditSubGrupo = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.GrMarcas = New DevExpress.XtraEditors.GroupControl()
        Me.lstMarcas = New DevExpress.XtraEditors.ListBoxControl()
        Me.BtnAddGrupoMarca = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.GrGrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrGrupo.SuspendLayout()
        CType(Me.lstGrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrupo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GrSubgrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrSubgrupo.SuspendLayout()
        CType(Me.lstSubGrupo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubGrupo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GrMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrMarcas.SuspendLayout()
        CType(Me.lstMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.GrGrupo)
        Me.GroupControl3.Controls.Add(Me.txtGrupo)
        Me.GroupControl3.Controls.Add(Me.BtnAddGrupo)
        Me.GroupControl3.Controls.Add(Me.BtnDeleteGrupo)
        Me.GroupControl3.Controls.Add(Me.BtnEditGrupo)
        Me.GroupControl3.Location = New System.Drawing.Point(12, 9)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(184, 338)
        Me.GroupControl3.TabIndex = 0
        '
        'GrGrupo
        '
        Me.GrGrupo.Controls.Add(Me.lstGrupo)
        Me.GrGrupo.Location = New System.Drawing.Point(12, 9)
        Me.GrGrupo.Name = "GrGrupo"
        Me.GrGrupo.Size = New System.Drawing.Size(160, 254)
        Me.GrGrupo.TabIndex = 0
        Me.GrGrupo.Text = "Grupo"
        '
        'lstGrupo
        '
        Me.lstGrupo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGrupo.Location = New System.Drawing.Point(2, 21)
        Me.lstGrupo.Name = "lstGrupo"
        Me.lstGrupo.Size = New System.Drawing.Size(156, 231)
        Me.lstGrupo.TabIndex = 0
        '
        'txtGrupo
        '
        Me.txtGrupo.Location = New System.Drawing.Point(12, 269)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtGrupo.Properties.Appearance.Options.UseBackColor = True
        Me.txtGrupo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtGrupo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.txtGrupo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.txtGrupo.Size = New System.Drawing.Size(160, 22)
        Me.txtGrupo.TabIndex = 1
        '
        'BtnAddGrupo
        '
        Me.BtnAddGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnAddGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnAddGrupo.Image = My.Resources.Resources.inbox_document
        Me.BtnAddGrupo.ImageIndex = 0
        Me.BtnAddGrupo.Location = New System.Drawing.Point(12, 297)
        Me.BtnAddGrupo.Name = "BtnAddGrupo"
        Me.BtnAddGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnAddGrupo.TabIndex = 2
        '
        'BtnDeleteGrupo
        '
        Me.BtnDeleteGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnDeleteGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnDeleteGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDeleteGrupo.Image = My.Resources.Resources.inbox
        Me.BtnDeleteGrupo.ImageIndex = 3
        Me.BtnDeleteGrupo.Location = New System.Drawing.Point(140, 297)
        Me.BtnDeleteGrupo.Name = "BtnDeleteGrupo"
        Me.BtnDeleteGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnDeleteGrupo.TabIndex = 4
        '
        'BtnEditGrupo
        '
        Me.BtnEditGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnEditGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnEditGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnEditGrupo.Image = My.Resources.Resources.inbox_document_text
        Me.BtnEditGrupo.Location = New System.Drawing.Point(58, 297)
        Me.BtnEditGrupo.Name = "BtnEditGrupo"
        Me.BtnEditGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnEditGrupo.TabIndex = 3
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.GrSubgrupo)
        Me.GroupControl2.Controls.Add(Me.txtSubGrupo)
        Me.GroupControl2.Controls.Add(Me.BtnAddSubGrupo)
        Me.GroupControl2.Controls.Add(Me.BtnDeleteSubGrupo)
        Me.GroupControl2.Controls.Add(Me.BtnEditSubGrupo)
        Me.GroupControl2.Location = New System.Drawing.Point(208, 9)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(184, 338)
        Me.GroupControl2.TabIndex = 1
        '
        'GrSubgrupo
        '
        Me.GrSubgrupo.Controls.Add(Me.lstSubGrupo)
        Me.GrSubgrupo.Location = New System.Drawing.Point(12, 9)
        Me.GrSubgrupo.Name = "GrSubgrupo"
        Me.GrSubgrupo.Size = New System.Drawing.Size(160, 254)
        Me.GrSubgrupo.TabIndex = 0
        Me.GrSubgrupo.Text = "SubGrupo"
        '
        'lstSubGrupo
        '
        Me.lstSubGrupo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSubGrupo.Location = New System.Drawing.Point(2, 21)
        Me.lstSubGrupo.Name = "lstSubGrupo"
        Me.lstSubGrupo.Size = New System.Drawing.Size(156, 231)
        Me.lstSubGrupo.TabIndex = 0
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.Location = New System.Drawing.Point(12, 269)
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtSubGrupo.Properties.Appearance.Options.UseBackColor = True
        Me.txtSubGrupo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtSubGrupo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.txtSubGrupo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.txtSubGrupo.Size = New System.Drawing.Size(160, 22)
        Me.txtSubGrupo.TabIndex = 1
        '
        'BtnAddSubGrupo
        '
        Me.BtnAddSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnAddSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnAddSubGrupo.Image = My.Resources.Resources.inbox_document
        Me.BtnAddSubGrupo.ImageIndex = 0
        Me.BtnAddSubGrupo.Location = New System.Drawing.Point(12, 297)
        Me.BtnAddSubGrupo.Name = "BtnAddSubGrupo"
        Me.BtnAddSubGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnAddSubGrupo.TabIndex = 2
        '
        'BtnDeleteSubGrupo
        '
        Me.BtnDeleteSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnDeleteSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnDeleteSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDeleteSubGrupo.Image = My.Resources.Resources.inbox
        Me.BtnDeleteSubGrupo.ImageIndex = 3
        Me.BtnDeleteSubGrupo.Location = New System.Drawing.Point(140, 297)
        Me.BtnDeleteSubGrupo.Name = "BtnDeleteSubGrupo"
        Me.BtnDeleteSubGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnDeleteSubGrupo.TabIndex = 4
        '
        'BtnEditSubGrupo
        '
        Me.BtnEditSubGrupo.Appearance.Options.UseTextOptions = True
        Me.BtnEditSubGrupo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnEditSubGrupo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnEditSubGrupo.Image = My.Resources.Resources.inbox_document_text
        Me.BtnEditSubGrupo.ImageIndex = 1
        Me.BtnEditSubGrupo.Location = New System.Drawing.Point(58, 297)
        Me.BtnEditSubGrupo.Name = "BtnEditSubGrupo"
        Me.BtnEditSubGrupo.Size = New System.Drawing.Size(32, 32)
        Me.BtnEditSubGrupo.TabIndex = 3
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.GrMarcas)
        Me.GroupControl1.Controls.Add(Me.BtnAddGrupoMarca)
        Me.GroupControl1.Location = New System.Drawing.Point(404, 9)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(168, 338)
        Me.GroupControl1.TabIndex = 2
        '
        'GrMarcas
        '
        Me.GrMarcas.Controls.Add(Me.lstMarcas)
        Me.GrMarcas.Location = New System.Drawing.Point(12, 9)
        Me.GrMarcas.Name = "GrMarcas"
        Me.GrMarcas.Size = New System.Drawing.Size(144, 282)
        Me.GrMarcas.TabIndex = 0
        Me.GrMarcas.Text = "Marcas"
        '
        'lstMarcas
        '
        Me.lstMarcas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMarcas.Location = New System.Drawing.Point(2, 21)
        Me.lstMarcas.Name = "lstMarcas"
        Me.lstMarcas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMarcas.Size = New System.Drawing.Size(140, 259)
        Me.lstMarcas.TabIndex = 0
        '
        'BtnAddGrupoMarca
        '
        Me.BtnAddGrupoMarca.Appearance.Options.UseTextOptions = True
        Me.BtnAddGrupoMarca.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnAddGrupoMarca.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnAddGrupoMarca.Image = My.Resources.Resources.inbox_table
        Me.BtnAddGrupoMarca.ImageIndex = 5
        Me.BtnAddGrupoMarca.Location = New System.Drawing.Point(12, 297)
        Me.BtnAddGrupoMarca.Name = "BtnAddGrupoMarca"
        Me.BtnAddGrupoMarca.Size = New System.Drawing.Size(144, 32)
        Me.BtnAddGrupoMarca.TabIndex = 1
        Me.BtnAddGrupoMarca.Text = "Añadir grupo de marcas"
        '
        'frmAgrupadosMarcas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 357)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(594, 397)
        Me.MinimizeBox = False
        Me.Name = "frmAgrupadosMarcas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agrupados de marcas"
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.GrGrupo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrGrupo.ResumeLayout(False)
        CType(Me.lstGrupo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrupo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GrSubgrupo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrSubgrupo.ResumeLayout(False)
        CType(Me.lstSubGrupo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubGrupo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GrMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrMarcas.ResumeLayout(False)
        CType(Me.lstMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageUsers As System.Windows.Forms.ImageList
    Friend WithEvents GrGrupo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstGrupo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrSubgrupo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstSubGrupo As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GrMarcas As DevExpress.XtraEditors.GroupControl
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
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
End Class
