<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultas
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultas))
        Me.ImageUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.NuiPanel1 = New Nevron.UI.WinForm.Controls.NUIPanel()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_btnDeleteConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnEditConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnAddConsulta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_txtConsulta = New DevExpress.XtraEditors.TextEdit()
        Me.Grp_Consultas = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstConsultas = New DevExpress.XtraEditors.ListBoxControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_btnDeleteCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnEditCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_btnAddCarpeta = New DevExpress.XtraEditors.SimpleButton()
        Me.Dev_txtCarpeta = New DevExpress.XtraEditors.TextEdit()
        Me.Grp_Carpeta = New DevExpress.XtraEditors.GroupControl()
        Me.Dev_LstCarpetas = New DevExpress.XtraEditors.ListBoxControl()
        Me.NuiPanel1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.Dev_txtConsulta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grp_Consultas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_Consultas.SuspendLayout()
        CType(Me.Dev_LstConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.Dev_txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grp_Carpeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_Carpeta.SuspendLayout()
        CType(Me.Dev_LstCarpetas, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NuiPanel1.Controls.Add(Me.GroupControl2)
        Me.NuiPanel1.Controls.Add(Me.GroupControl1)
        Me.NuiPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NuiPanel1.Location = New System.Drawing.Point(0, 0)
        Me.NuiPanel1.Name = "NuiPanel1"
        Me.NuiPanel1.Size = New System.Drawing.Size(538, 392)
        Me.NuiPanel1.TabIndex = 2
        Me.NuiPanel1.Text = "NuiPanel1"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.Dev_btnDeleteConsulta)
        Me.GroupControl2.Controls.Add(Me.Dev_btnEditConsulta)
        Me.GroupControl2.Controls.Add(Me.Dev_btnAddConsulta)
        Me.GroupControl2.Controls.Add(Me.Dev_txtConsulta)
        Me.GroupControl2.Controls.Add(Me.Grp_Consultas)
        Me.GroupControl2.Location = New System.Drawing.Point(273, 3)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(255, 383)
        Me.GroupControl2.TabIndex = 3
        '
        'Dev_btnDeleteConsulta
        '
        Me.Dev_btnDeleteConsulta.Image = Global.ZENVORIO.My.Resources.Resources.inbox
        Me.Dev_btnDeleteConsulta.Location = New System.Drawing.Point(216, 342)
        Me.Dev_btnDeleteConsulta.Name = "Dev_btnDeleteConsulta"
        Me.Dev_btnDeleteConsulta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnDeleteConsulta.TabIndex = 4
        '
        'Dev_btnEditConsulta
        '
        Me.Dev_btnEditConsulta.Image = Global.ZENVORIO.My.Resources.Resources.inbox_document_text
        Me.Dev_btnEditConsulta.Location = New System.Drawing.Point(54, 342)
        Me.Dev_btnEditConsulta.Name = "Dev_btnEditConsulta"
        Me.Dev_btnEditConsulta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnEditConsulta.TabIndex = 3
        '
        'Dev_btnAddConsulta
        '
        Me.Dev_btnAddConsulta.Image = Global.ZENVORIO.My.Resources.Resources.inbox_document
        Me.Dev_btnAddConsulta.Location = New System.Drawing.Point(7, 342)
        Me.Dev_btnAddConsulta.Name = "Dev_btnAddConsulta"
        Me.Dev_btnAddConsulta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnAddConsulta.TabIndex = 2
        '
        'Dev_txtConsulta
        '
        Me.Dev_txtConsulta.Location = New System.Drawing.Point(7, 311)
        Me.Dev_txtConsulta.Name = "Dev_txtConsulta"
        Me.Dev_txtConsulta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtConsulta.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Dev_txtConsulta.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtConsulta.Properties.Appearance.Options.UseForeColor = True
        Me.Dev_txtConsulta.Size = New System.Drawing.Size(241, 20)
        Me.Dev_txtConsulta.TabIndex = 1
        '
        'Grp_Consultas
        '
        Me.Grp_Consultas.Controls.Add(Me.Dev_LstConsultas)
        Me.Grp_Consultas.Location = New System.Drawing.Point(7, 9)
        Me.Grp_Consultas.Name = "Grp_Consultas"
        Me.Grp_Consultas.Size = New System.Drawing.Size(241, 295)
        Me.Grp_Consultas.TabIndex = 0
        Me.Grp_Consultas.Text = "Consultas"
        '
        'Dev_LstConsultas
        '
        Me.Dev_LstConsultas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstConsultas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstConsultas.Name = "Dev_LstConsultas"
        Me.Dev_LstConsultas.Size = New System.Drawing.Size(237, 272)
        Me.Dev_LstConsultas.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.Dev_btnDeleteCarpeta)
        Me.GroupControl1.Controls.Add(Me.Dev_btnEditCarpeta)
        Me.GroupControl1.Controls.Add(Me.Dev_btnAddCarpeta)
        Me.GroupControl1.Controls.Add(Me.Dev_txtCarpeta)
        Me.GroupControl1.Controls.Add(Me.Grp_Carpeta)
        Me.GroupControl1.Location = New System.Drawing.Point(7, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(255, 383)
        Me.GroupControl1.TabIndex = 2
        '
        'Dev_btnDeleteCarpeta
        '
        Me.Dev_btnDeleteCarpeta.Image = Global.ZENVORIO.My.Resources.Resources.inbox
        Me.Dev_btnDeleteCarpeta.Location = New System.Drawing.Point(216, 342)
        Me.Dev_btnDeleteCarpeta.Name = "Dev_btnDeleteCarpeta"
        Me.Dev_btnDeleteCarpeta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnDeleteCarpeta.TabIndex = 4
        '
        'Dev_btnEditCarpeta
        '
        Me.Dev_btnEditCarpeta.Image = Global.ZENVORIO.My.Resources.Resources.inbox_document_text
        Me.Dev_btnEditCarpeta.Location = New System.Drawing.Point(54, 342)
        Me.Dev_btnEditCarpeta.Name = "Dev_btnEditCarpeta"
        Me.Dev_btnEditCarpeta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnEditCarpeta.TabIndex = 3
        '
        'Dev_btnAddCarpeta
        '
        Me.Dev_btnAddCarpeta.Image = Global.ZENVORIO.My.Resources.Resources.inbox_document
        Me.Dev_btnAddCarpeta.Location = New System.Drawing.Point(7, 342)
        Me.Dev_btnAddCarpeta.Name = "Dev_btnAddCarpeta"
        Me.Dev_btnAddCarpeta.Size = New System.Drawing.Size(32, 32)
        Me.Dev_btnAddCarpeta.TabIndex = 2
        '
        'Dev_txtCarpeta
        '
        Me.Dev_txtCarpeta.Location = New System.Drawing.Point(7, 311)
        Me.Dev_txtCarpeta.Name = "Dev_txtCarpeta"
        Me.Dev_txtCarpeta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.Dev_txtCarpeta.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Dev_txtCarpeta.Properties.Appearance.Options.UseBackColor = True
        Me.Dev_txtCarpeta.Properties.Appearance.Options.UseForeColor = True
        Me.Dev_txtCarpeta.Size = New System.Drawing.Size(241, 20)
        Me.Dev_txtCarpeta.TabIndex = 1
        '
        'Grp_Carpeta
        '
        Me.Grp_Carpeta.Controls.Add(Me.Dev_LstCarpetas)
        Me.Grp_Carpeta.Location = New System.Drawing.Point(7, 9)
        Me.Grp_Carpeta.Name = "Grp_Carpeta"
        Me.Grp_Carpeta.Size = New System.Drawing.Size(241, 295)
        Me.Grp_Carpeta.TabIndex = 0
        Me.Grp_Carpeta.Text = "Carpetas"
        '
        'Dev_LstCarpetas
        '
        Me.Dev_LstCarpetas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dev_LstCarpetas.Location = New System.Drawing.Point(2, 21)
        Me.Dev_LstCarpetas.Name = "Dev_LstCarpetas"
        Me.Dev_LstCarpetas.Size = New System.Drawing.Size(237, 272)
        Me.Dev_LstCarpetas.TabIndex = 0
        '
        'frmConsultas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(538, 392)
        Me.Controls.Add(Me.NuiPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consultas"
        Me.NuiPanel1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.Dev_txtConsulta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grp_Consultas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_Consultas.ResumeLayout(False)
        CType(Me.Dev_LstConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.Dev_txtCarpeta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grp_Carpeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_Carpeta.ResumeLayout(False)
        CType(Me.Dev_LstCarpetas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageUsers As System.Windows.Forms.ImageList
    Friend WithEvents NuiPanel1 As Nevron.UI.WinForm.Controls.NUIPanel
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Grp_Carpeta As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_txtCarpeta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Dev_LstCarpetas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_btnAddCarpeta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_btnDeleteConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnEditConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnAddConsulta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_txtConsulta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Grp_Consultas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Dev_LstConsultas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Dev_btnDeleteCarpeta As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Dev_btnEditCarpeta As DevExpress.XtraEditors.SimpleButton
End Class
