Imports NorraNix.Declaraciones

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordarContraseña
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecordarContraseña))
        Me.btnMandarMail = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.grpConfManual = New DevExpress.XtraEditors.GroupControl()
        Me.TxtIdUser = New DevExpress.XtraEditors.TextEdit()
        CType(Me.grpConfManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfManual.SuspendLayout()
        CType(Me.TxtIdUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMandarMail
        '
        Me.btnMandarMail.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMandarMail.Appearance.Options.UseFont = True
        Me.btnMandarMail.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMandarMail.ImageOptions.Image = CType(resources.GetObject("btnMandarMail.ImageOptions.Image"), System.Drawing.Image)
        Me.btnMandarMail.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnMandarMail.Location = New System.Drawing.Point(136, 84)
        Me.btnMandarMail.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMandarMail.Name = "btnMandarMail"
        Me.btnMandarMail.Size = New System.Drawing.Size(135, 44)
        Me.btnMandarMail.TabIndex = 4
        Me.btnMandarMail.Text = "Mandar mail"
        Me.btnMandarMail.ToolTip = "Save the configuration and exit"
        '
        'btnCancelar
        '
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(14, 84)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(108, 44)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancel"
        '
        'grpConfManual
        '
        Me.grpConfManual.AppearanceCaption.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpConfManual.AppearanceCaption.Options.UseFont = True
        Me.grpConfManual.Controls.Add(Me.TxtIdUser)
        Me.grpConfManual.Location = New System.Drawing.Point(14, 15)
        Me.grpConfManual.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpConfManual.Name = "grpConfManual"
        Me.grpConfManual.Size = New System.Drawing.Size(258, 60)
        Me.grpConfManual.TabIndex = 7
        Me.grpConfManual.Text = "Introduzca el ID de usuario"
        '
        'TxtIdUser
        '
        Me.TxtIdUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtIdUser.Location = New System.Drawing.Point(2, 28)
        Me.TxtIdUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxtIdUser.Name = "TxtIdUser"
        Me.TxtIdUser.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TxtIdUser.Properties.Appearance.Options.UseFont = True
        Me.TxtIdUser.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtIdUser.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TxtIdUser.Size = New System.Drawing.Size(254, 24)
        Me.TxtIdUser.TabIndex = 1
        '
        'frmRecordarContraseña
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpConfManual)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnMandarMail)
        Me.IconOptions.Icon = CType(resources.GetObject("frmRecordarContraseña.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(263, 169)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(263, 169)
        Me.Name = "frmRecordarContraseña"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recordar contraseña"
        Me.TopMost = True
        CType(Me.grpConfManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfManual.ResumeLayout(False)
        CType(Me.TxtIdUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMandarMail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpConfManual As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TxtIdUser As DevExpress.XtraEditors.TextEdit
End Class
