<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Me.GrAcceso = New DevExpress.XtraEditors.GroupControl()
        Me.grpConfManual = New DevExpress.XtraEditors.GroupControl()
        Me.GrUrl = New DevExpress.XtraEditors.GroupControl()
        Me.txtUrl = New DevExpress.XtraEditors.TextEdit()
        Me.GrUsuario = New DevExpress.XtraEditors.GroupControl()
        Me.TxtUser = New DevExpress.XtraEditors.TextEdit()
        Me.GrDominio = New DevExpress.XtraEditors.GroupControl()
        Me.txtDominio = New DevExpress.XtraEditors.TextEdit()
        Me.GrPassword = New DevExpress.XtraEditors.GroupControl()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.GrPort = New DevExpress.XtraEditors.GroupControl()
        Me.txtPort = New DevExpress.XtraEditors.TextEdit()
        Me.chkProxyDefecto = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkProxy = New DevExpress.XtraEditors.CheckEdit()
        Me.btnGuardar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnProbar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GrAcceso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrAcceso.SuspendLayout()
        CType(Me.grpConfManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfManual.SuspendLayout()
        CType(Me.GrUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrUrl.SuspendLayout()
        CType(Me.txtUrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrUsuario.SuspendLayout()
        CType(Me.TxtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrDominio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrDominio.SuspendLayout()
        CType(Me.txtDominio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrPassword.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrPort.SuspendLayout()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProxyDefecto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkProxy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrAcceso
        '
        Me.GrAcceso.AppearanceCaption.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrAcceso.AppearanceCaption.Options.UseFont = True
        Me.GrAcceso.ContentImage = CType(resources.GetObject("GrAcceso.ContentImage"), System.Drawing.Image)
        Me.GrAcceso.ContentImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.GrAcceso.Controls.Add(Me.grpConfManual)
        Me.GrAcceso.Controls.Add(Me.chkProxyDefecto)
        Me.GrAcceso.Enabled = False
        Me.GrAcceso.Location = New System.Drawing.Point(12, 29)
        Me.GrAcceso.Name = "GrAcceso"
        Me.GrAcceso.Size = New System.Drawing.Size(385, 265)
        Me.GrAcceso.TabIndex = 1
        Me.GrAcceso.Text = "Proxy data"
        '
        'grpConfManual
        '
        Me.grpConfManual.AppearanceCaption.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpConfManual.AppearanceCaption.Options.UseFont = True
        Me.grpConfManual.Controls.Add(Me.GrUrl)
        Me.grpConfManual.Controls.Add(Me.GrUsuario)
        Me.grpConfManual.Controls.Add(Me.GrDominio)
        Me.grpConfManual.Controls.Add(Me.GrPassword)
        Me.grpConfManual.Controls.Add(Me.GrPort)
        Me.grpConfManual.Location = New System.Drawing.Point(138, 53)
        Me.grpConfManual.Name = "grpConfManual"
        Me.grpConfManual.Size = New System.Drawing.Size(236, 203)
        Me.grpConfManual.TabIndex = 6
        Me.grpConfManual.Text = "Configuración manual"
        '
        'GrUrl
        '
        Me.GrUrl.AppearanceCaption.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrUrl.AppearanceCaption.Options.UseFont = True
        Me.GrUrl.Controls.Add(Me.txtUrl)
        Me.GrUrl.Location = New System.Drawing.Point(6, 34)
        Me.GrUrl.Name = "GrUrl"
        Me.GrUrl.Size = New System.Drawing.Size(224, 43)
        Me.GrUrl.TabIndex = 0
        Me.GrUrl.Text = "Url or ip"
        '
        'txtUrl
        '
        Me.txtUrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUrl.EditValue = "www.proxyserver.example"
        Me.txtUrl.Location = New System.Drawing.Point(2, 22)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(220, 20)
        Me.txtUrl.TabIndex = 0
        '
        'GrUsuario
        '
        Me.GrUsuario.AppearanceCaption.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrUsuario.AppearanceCaption.Options.UseFont = True
        Me.GrUsuario.Controls.Add(Me.TxtUser)
        Me.GrUsuario.Location = New System.Drawing.Point(6, 150)
        Me.GrUsuario.Name = "GrUsuario"
        Me.GrUsuario.Size = New System.Drawing.Size(112, 43)
        Me.GrUsuario.TabIndex = 3
        Me.GrUsuario.Text = "User"
        '
        'TxtUser
        '
        Me.TxtUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUser.Location = New System.Drawing.Point(2, 22)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(108, 20)
        Me.TxtUser.TabIndex = 0
        '
        'GrDominio
        '
        Me.GrDominio.AppearanceCaption.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrDominio.AppearanceCaption.Options.UseFont = True
        Me.GrDominio.Controls.Add(Me.txtDominio)
        Me.GrDominio.Location = New System.Drawing.Point(68, 83)
        Me.GrDominio.Name = "GrDominio"
        Me.GrDominio.Size = New System.Drawing.Size(162, 43)
        Me.GrDominio.TabIndex = 2
        Me.GrDominio.Text = "Domain"
        '
        'txtDominio
        '
        Me.txtDominio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDominio.EditValue = ""
        Me.txtDominio.Location = New System.Drawing.Point(2, 22)
        Me.txtDominio.Name = "txtDominio"
        Me.txtDominio.Size = New System.Drawing.Size(158, 20)
        Me.txtDominio.TabIndex = 0
        '
        'GrPassword
        '
        Me.GrPassword.AppearanceCaption.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrPassword.AppearanceCaption.Options.UseFont = True
        Me.GrPassword.Controls.Add(Me.txtPassword)
        Me.GrPassword.Location = New System.Drawing.Point(121, 150)
        Me.GrPassword.Name = "GrPassword"
        Me.GrPassword.Size = New System.Drawing.Size(109, 43)
        Me.GrPassword.TabIndex = 4
        Me.GrPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(2, 22)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(105, 20)
        Me.txtPassword.TabIndex = 0
        '
        'GrPort
        '
        Me.GrPort.AppearanceCaption.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrPort.AppearanceCaption.Options.UseFont = True
        Me.GrPort.Controls.Add(Me.txtPort)
        Me.GrPort.Location = New System.Drawing.Point(6, 83)
        Me.GrPort.Name = "GrPort"
        Me.GrPort.Size = New System.Drawing.Size(60, 43)
        Me.GrPort.TabIndex = 1
        Me.GrPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPort.EditValue = "80"
        Me.txtPort.Location = New System.Drawing.Point(2, 22)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPort.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPort.Size = New System.Drawing.Size(56, 20)
        Me.txtPort.TabIndex = 0
        '
        'chkProxyDefecto
        '
        Me.chkProxyDefecto.Location = New System.Drawing.Point(136, 26)
        Me.chkProxyDefecto.Name = "chkProxyDefecto"
        Me.chkProxyDefecto.Properties.Appearance.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkProxyDefecto.Properties.Appearance.Options.UseFont = True
        Me.chkProxyDefecto.Properties.Caption = "¿Usar proxy por defecto?"
        Me.chkProxyDefecto.Size = New System.Drawing.Size(224, 21)
        Me.chkProxyDefecto.TabIndex = 5
        '
        'ChkProxy
        '
        Me.ChkProxy.Location = New System.Drawing.Point(10, 2)
        Me.ChkProxy.Name = "ChkProxy"
        Me.ChkProxy.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChkProxy.Properties.Appearance.Options.UseFont = True
        Me.ChkProxy.Properties.Caption = "¿Use proxy?"
        Me.ChkProxy.Size = New System.Drawing.Size(122, 21)
        Me.ChkProxy.TabIndex = 0
        '
        'btnGuardar
        '
        Me.btnGuardar.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Appearance.Options.UseFont = True
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGuardar.Image = CType(resources.GetObject("btnGuardar.Image"), System.Drawing.Image)
        Me.btnGuardar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGuardar.Location = New System.Drawing.Point(304, 303)
        Me.btnGuardar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(93, 36)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "Save"
        Me.btnGuardar.ToolTip = "Save the configuration and exit"
        '
        'btnProbar
        '
        Me.btnProbar.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProbar.Appearance.Options.UseFont = True
        Me.btnProbar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnProbar.Image = CType(resources.GetObject("btnProbar.Image"), System.Drawing.Image)
        Me.btnProbar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnProbar.Location = New System.Drawing.Point(193, 303)
        Me.btnProbar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnProbar.Name = "btnProbar"
        Me.btnProbar.Size = New System.Drawing.Size(93, 36)
        Me.btnProbar.TabIndex = 3
        Me.btnProbar.Text = "Test"
        Me.btnProbar.ToolTip = "Connection testing"
        '
        'btnCancelar
        '
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancelar.Location = New System.Drawing.Point(12, 303)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(93, 36)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancel"
        '
        'frmProxy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 348)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.ChkProxy)
        Me.Controls.Add(Me.btnProbar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.GrAcceso)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.Text = "Configuration access"
        Me.TopMost = True
        CType(Me.GrAcceso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrAcceso.ResumeLayout(False)
        CType(Me.grpConfManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfManual.ResumeLayout(False)
        CType(Me.GrUrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrUrl.ResumeLayout(False)
        CType(Me.txtUrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrUsuario.ResumeLayout(False)
        CType(Me.TxtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrDominio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrDominio.ResumeLayout(False)
        CType(Me.txtDominio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrPassword.ResumeLayout(False)
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrPort.ResumeLayout(False)
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProxyDefecto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkProxy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrAcceso As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GrPassword As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GrUsuario As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TxtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GrDominio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtDominio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GrPort As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GrUrl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtUrl As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ChkProxy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnGuardar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProbar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkProxyDefecto As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpConfManual As DevExpress.XtraEditors.GroupControl
End Class
